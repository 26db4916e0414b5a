/*
 * Parses a numeric string, rounds it to one decimal digit, and hands the formatted text to
 * All.Bablo.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Microsoft.VisualBasic;

namespace WebCheck12
{
    internal partial class PrintExportCheck
    {

        private string Okruglit(string m)
        {
            // Grouping and leading-zero settings follow the regional defaults, so a parsed 3.46
            // becomes "3.5" under a period-decimal culture.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
