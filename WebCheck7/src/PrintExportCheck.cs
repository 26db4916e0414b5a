/*
 * Parses a numeric string, formats it to one decimal place, then passes it to All.Bablo with true.
 */
using Microsoft.VisualBasic;

namespace WebCheck7
{
    internal partial class PrintExportCheck
    {
        string Okruglit(string m) => All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1), true);
    }
}
