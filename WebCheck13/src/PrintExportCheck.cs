/*
 * Formats a numeric string to one decimal place and hands the result to All.Bablo.
 */
using Microsoft.VisualBasic;
using System.Drawing.Drawing2D;

namespace WebCheck13
{
    internal partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // UseDefault leaves leading zero, negative parentheses and digit grouping to regional
            // settings.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault), true);
        }
    }
}
