/*
 * Rounds a numeric string to one decimal place and passes the formatted text to All.Bablo.
 */
using System.Net.NetworkInformation;
using System.Windows.Forms;
using System.Xml.Serialization;
using Microsoft.VisualBasic;

namespace WebCheck18
{
    internal partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // FormatNumber with 1 keeps one fractional digit, so 2.46 becomes 2.5.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
