/*
 * Rounds a numeric string to one decimal place, then passes the text through All.Bablo.
 */
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace WebCheck7
{
    internal partial class FormPrint : Form
    {
        private string Okruglit(string m)
        {
            // FormatNumber keeps one decimal digit, and the TriState.UseDefault values leave the
            // leading zero, negative sign and digit grouping to regional settings.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
