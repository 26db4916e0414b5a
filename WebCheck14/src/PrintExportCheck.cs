/*
 * Parses a number string, formats it with one decimal place, then passes it to All.Bablo.
 */
namespace WebCheck14
{
    partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
