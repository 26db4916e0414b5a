/*
 * Rounds a numeric string to one decimal place and passes the formatted text to All.Bablo.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Drawing.Imaging;
using System.IO.Compression;
using System.Runtime.CompilerServices;
using System.Security;
using System.Security.AccessControl;
using System.Security.Cryptography;
using System.ServiceProcess;
using System.Timers;
using System.Windows.Forms;

namespace WebCheck23
{
    internal partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // The regional defaults decide the leading zero, negative style and digit grouping; a
            // parsed 3.46 becomes "3.5".
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
