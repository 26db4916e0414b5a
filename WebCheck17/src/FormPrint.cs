/*
 * Gives the print form a helper that reformats a numeric string to one decimal place.
 */
using System.Drawing.Printing;
using System.Windows.Forms;

namespace WebCheck17
{
    internal partial class FormPrint : System.Windows.Forms.Form
    {
        // Метод округления Okruglit
        private string Okruglit(string m)
        {
            // Parses the text via All.StrToDouble, formats it with one decimal using regional
            // defaults for leading zero, negative sign and grouping, then passes the result
            // through All.Bablo.
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault), true);
        }
    }
}
