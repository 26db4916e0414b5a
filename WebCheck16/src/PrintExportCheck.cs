/*
 * Parses a numeric string, reformats it with one decimal digit and passes the result to All.Bablo.
 */
using System.Drawing.Imaging;
using System.Drawing.Printing;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace WebCheck16
{
    internal partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // FormatNumber with 1 rounds to one decimal digit, so 12.46 becomes 12.5 before
            // reaching All.Bablo.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
