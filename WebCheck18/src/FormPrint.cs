/*
 * Rounds a numeric string to one decimal place and hands the formatted text to All.Bablo.
 */
namespace WebCheck18
{
    using System.Drawing.Text;
    using System.Windows.Forms;
    using Microsoft.VisualBasic;

    internal partial class FormPrint : Form
    {
        private string Okruglit(string m)
        {
            // FormatNumber with one digit turns 3.14159 into "3.1", using regional grouping and
            // separators.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
