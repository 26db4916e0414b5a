/*
 * Rounds numeric text to one decimal place for the print form.
 */
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace WebCheck21
{
    internal partial class FormPrint : Form
    {
        private string Okruglit(string m)
        {
            // FormatNumber uses the regional defaults for grouping and sign, then the text goes
            // through All.Bablo with true.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
