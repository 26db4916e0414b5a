/*
 * Rounds a numeric string to one decimal place through the shared All helpers.
 */
using System.IO.Compression;
using System.Net.Http;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Newtonsoft.Json;

namespace WebCheck4
{
	internal partial class PrintExportCheck
	{
		private string Okruglit(string m)
		{
			// FormatNumber keeps one decimal digit, so 2.46 becomes "2.5"; grouping and negative
			// style follow regional settings before All.Bablo receives the text.
			return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
		}
	}
}
