/*
 * Reformats a numeric string to one decimal place using Visual Basic number formatting.
 */
using Microsoft.VisualBasic;

namespace WebCheck27
{
    internal partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // FormatNumber rounds to one decimal, so a parsed 2.36 becomes "2.4", before
            // All.Bablo.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
