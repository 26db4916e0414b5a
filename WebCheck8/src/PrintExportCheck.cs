/*
 * Turns a numeric string into text with one decimal place and passes that text to All.Bablo.
 */
using System.Windows.Forms;
using System.Runtime.ExceptionServices;
using System.Security;
using System.Resources;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Xml.Serialization;

namespace WebCheck8
{
	internal partial class PrintExportCheck
	{
        private string Okruglit(string m)
        {
            // FormatNumber rounds to one decimal and uses regional grouping, so 1234.56 gives
            // "1,234.6" under US settings.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
	}
}
