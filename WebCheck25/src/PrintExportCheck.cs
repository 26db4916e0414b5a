/*
 * Parses a numeric string, formats it to one decimal place and passes the text to All.Bablo.
 */
using System.Net.NetworkInformation;

using System.Drawing.Imaging;
using System.Windows.Forms;

namespace WebCheck25
{
    partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // FormatNumber keeps one fractional digit, so a parsed 3.14 gives "3.1" before
            // All.Bablo sees it.
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
