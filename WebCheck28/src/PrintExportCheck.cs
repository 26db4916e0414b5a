/*
 * Rounds a numeric string to one decimal place, then hands the text to All.Bablo.
 */
using Microsoft.VisualBasic;

namespace WebCheck28
{
    internal partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // FormatNumber with one digit rounds, so 2.46 becomes "2.5"; UseDefault applies the
            // regional settings for leading zero, negative parentheses and digit grouping.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
