/*
 * Parses a numeric string, formats it with one decimal place, and passes the text to All.Bablo.
 */
using Microsoft.VisualBasic;

namespace WebCheck11
{
    partial class PrintExportCheck
    {

        private string Okruglit(string m)
        {
            // FormatNumber with 1 digit rounds, so 2.46 becomes 2.5; UseDefault takes regional
            // settings.
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault),true);
        }

    }
}
