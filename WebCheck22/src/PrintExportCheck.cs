/*
 * Parses a numeric string, rounds it to one decimal place, and passes the resulting text to
 * All.Bablo.
 */
using System.Drawing.Imaging;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace WebCheck22
{
    internal partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // For example, 3.46 is formatted as "3.5".
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
