/*
 * Rounds a numeric string to one decimal place for the print form.
 */
using System.Windows.Forms;

namespace WebCheck22
{
	internal partial class FormPrint : global::System.Windows.Forms.Form
	{
		private string Okruglit(string m)
		{
			// The current culture decides leading zero, negative parentheses and digit grouping;
			// 2.46 becomes 2.5 before going to All.Bablo.
			return All.Bablo(global::Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1, global::Microsoft.VisualBasic.TriState.UseDefault, global::Microsoft.VisualBasic.TriState.UseDefault, global::Microsoft.VisualBasic.TriState.UseDefault), true);
		}
	}
}
