/*
 * Rounds a numeric string to one decimal place, then passes it through All.Bablo.
 */
using Microsoft.VisualBasic;
using WebCheck20; 

namespace WebCheck20
{
    partial class PrintExportCheck
    {
        string Okruglit(string m)
        {
            // FormatNumber applies the current culture's formatting, so the string handed to
            // All.Bablo may contain group separators.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
