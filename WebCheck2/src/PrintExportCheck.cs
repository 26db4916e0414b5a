/*
 * Reformats a numeric string to one decimal place, then passes the text to All.Bablo with true.
 */
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
namespace WebCheck2
{
    internal partial class PrintExportCheck
    {
        /// <summary>
        /// FormatNumber rounds to one digit (a parsed 2.46 becomes "2.5"), with regional defaults
        /// for grouping and negative signs.
        /// </summary>
        private string Okruglit(string m) { return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true); }
    }
}
