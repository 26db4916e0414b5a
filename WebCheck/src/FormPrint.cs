/*
 * Part of the print form class, with one helper that rounds a numeric string to one decimal place.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Newtonsoft.Json;
using System.Drawing.Printing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace WebCheck
{
    internal partial class FormPrint : Form
    {
        /// <summary>
        /// Parses the string to a double, formats it to one decimal digit with FormatNumber, then
        /// passes the result to All.Bablo.
        /// </summary>
        private string Okruglit(string m) => All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
    }
}
