/*
 * Rounds a numeric string to one decimal place, then passes the text to All.Bablo.
 */
using System.Windows.Forms;

namespace WebCheck {
	internal partial class PrintExportCheck {
		private string Okruglit(string m) {
			// Default flags leave leading zero and digit grouping to regional settings.
			return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault), true);
		}
	}
}
