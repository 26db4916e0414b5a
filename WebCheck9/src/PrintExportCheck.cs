/*
 * Formats a numeric string with one decimal digit and passes the result to All.Bablo.
 */
using Microsoft.VisualBasic;

namespace WebCheck9
{
    internal partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // Leading zero, negative parentheses and digit grouping use the current culture's
            // defaults; 12.34 becomes 12.3.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
