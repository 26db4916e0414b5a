/*
 * Rounds a numeric string to one decimal place for the print form, then passes the result through
 * All.Bablo.
 */
using System.Drawing.Imaging;
using System.Net.Http;
using System.Net.Sockets;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Newtonsoft.Json;

namespace WebCheck29
{
	internal partial class FormPrint : Form
	{
		private string Okruglit(string m)
		{
			// FormatNumber rounds to one fractional digit, using the current culture's separators
			// and grouping.
			return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
		}
	}
}
