/*
 * Rounds a numeric string to one decimal place for the print form and hands the formatted text to
 * All.Bablo.
 */
using Microsoft.VisualBasic.CompilerServices;
using System.Drawing.Imaging;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.Xml.Schema;
using Microsoft.VisualBasic;
using System.Xml.Serialization;

namespace WebCheck16
{
	internal partial class FormPrint : Form
	{
        private string Okruglit(string m)
        {
            // FormatNumber keeps one decimal digit, so a parsed 3.46 becomes 3.5; grouping and
            // separators follow the system defaults.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }

    }
}
