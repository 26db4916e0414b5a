/*
 * Reformats a numeric string to one decimal digit and passes the result through All.Bablo.
 */
using System.Windows.Forms;
using System.Runtime.ExceptionServices;
using Microsoft.VisualBasic;
using static All;
using Newtonsoft.Json;

namespace WebCheck10
{
    partial class PrintExportCheck
    {
        /// <summary>
        /// FormatNumber rounds to one decimal digit (for example, 3.46 becomes "3.5"), using
        /// regional defaults for grouping, leading zero and negative style.
        /// </summary>
        private string Okruglit(string m) => All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
    }
}
