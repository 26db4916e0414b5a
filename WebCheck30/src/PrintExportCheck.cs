/*
 * Parses a numeric string, rounds it to one decimal place, then passes it through All.Bablo.
 */
using Microsoft.VisualBasic;

namespace WebCheck30
{
    internal partial class PrintExportCheck
    {

        private string Okruglit(string m)
        {
            // FormatNumber's separators and digit grouping follow the current regional settings.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }

    }





}
