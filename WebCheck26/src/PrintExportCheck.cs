/*
 * Reformats a numeric string to one decimal place.
 */
using Microsoft.VisualBasic;


namespace WebCheck26
{
    partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // FormatNumber rounds to one digit after the decimal point.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
