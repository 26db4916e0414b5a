/*
 * Rounds a numeric string to one decimal place on the print form, then hands it to All.Bablo.
 */
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace WebCheck12
{
	internal partial class FormPrint : Form
	{
		private string Okruglit(string m)
		{
			// FormatNumber follows regional settings, so "1234.56" becomes "1,234.6" under en-US.
			return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
		}
	}
}
