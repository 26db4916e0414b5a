/*
 * Parses a numeric string, rounds it to one decimal place, and passes the formatted text through
 * All.Bablo.
 */
using System.Drawing.Printing;
using System.IO.Ports;
using System.Windows.Forms;

namespace CalleRa
{
    internal partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // FormatNumber rounds to one decimal, e.g. 3.46 gives "3.5", using regional settings
            // for grouping and leading zero.
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault), true);
        }
    }
}
