/*
 * Rounds a numeric string to one decimal place and passes the formatted text through All.Bablo.
 */
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace WebCheck25
{
    partial class FormPrint : System.Windows.Forms.Form
    {
        private string Okruglit(string m)
        {
            // FormatNumber keeps one decimal digit, so 2.46 becomes "2.5"; grouping and negative
            // style follow regional defaults.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
