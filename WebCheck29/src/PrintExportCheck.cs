/*
 * Rounds a numeric string to one decimal place.
 */
using Microsoft.VisualBasic;

namespace WebCheck29
{
    partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // For example, 3.46 becomes 3.5 before All.Bablo receives it.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
