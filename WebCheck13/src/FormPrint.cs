/*
 * Rounds an amount held as text to one decimal place for the print form, then hands the formatted
 * string to All.Bablo.
 */
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace WebCheck13
{
    internal partial class FormPrint : Form
    {
        //-----округление сумм
        private string Okruglit(string m)
        {
            // The 1 keeps one fractional digit, so a parsed value of 12.34 becomes 12.3, written
            // with the current culture's separators.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
