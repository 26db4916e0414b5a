using Microsoft.VisualBasic;

namespace WebCheck20
{
	internal partial class FormPrint : global::System.Windows.Forms.Form
	{
		private string Okruglit(string m)
		{
			return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
		}
	}
}
