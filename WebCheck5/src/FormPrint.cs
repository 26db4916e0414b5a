/*
 * Rounds a numeric string to one decimal place and passes the formatted text to All.Bablo.
 */
using Microsoft.VisualBasic;

namespace WebCheck5
{
    internal partial class FormPrint : System.Windows.Forms.Form
    {
            private string Okruglit(string m)
            {
                // FormatNumber rounds to one digit, so 2.46 becomes 2.5, grouped per regional
                // settings.
                return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
            }
        }
}
