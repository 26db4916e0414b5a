/*
 * Form with a helper that rounds a numeric string to one decimal place, then passes the text
 * through All.Bablo.
 */
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using WebCheck9;

namespace WebCheck9
{
    [DesignerGenerated()]
    internal class FormPrint : Form
    {
        private string Okruglit(string m)
        {
            // FormatNumber keeps one fractional digit, and TriState.UseDefault takes leading-zero,
            // negative-sign and digit-grouping display from the regional settings.
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
