/*
 * Formats a numeric string to one decimal place, then passes it to All.Bablo.
 */
using Microsoft.VisualBasic;
using System.IO.Ports;
using System.Windows.Forms;
using System.ServiceProcess;

namespace WebCheck19
{
    partial class PrintExportCheck
    {
        /// <summary>
        /// For example, a value of 2.46 is formatted as 2.5, using the current culture's
        /// separators.
        /// </summary>
        private string Okruglit(string m) => All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
    }
}
