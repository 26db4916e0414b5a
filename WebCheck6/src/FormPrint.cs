/*
 * Parses a numeric string, rounds it to one decimal place and hands the text on to another
 * formatting helper.
 */
using System.Drawing.Printing;
using System.Security.Authentication;
using System.Windows.Forms;

using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace WebCheck6
{
	internal partial class FormPrint : Form
	{
		private string Okruglit(string m)
		{
			// FormatNumber keeps one fractional digit using the current culture's separators, so
			// 2.46 becomes 2.5 before All.Bablo receives it with true.
			return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
		}
	}
}
