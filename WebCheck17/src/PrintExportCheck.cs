/*
 * Rounds a numeric string to one decimal place and passes the formatted text to All.Bablo.
 */
using System.Windows.Forms;

namespace WebCheck17 {
	partial class PrintExportCheck {
		string Okruglit(string m) {
			// FormatNumber uses the current culture's grouping and negative-number defaults, so
			// 1234.56 becomes "1,234.6" under en-US.
			return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault),true);
		}
	}
}
