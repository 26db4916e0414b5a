/*
 * Adds to the print form a helper that reformats a numeric string to one decimal place.
 */
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace WebCheck11
{
    internal partial class FormPrint : Form
    {
        private string Okruglit(string m)
        {
            // FormatNumber rounds the parsed value to one decimal, so 3.26 gives 3.3, before
            // All.Bablo receives it.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
