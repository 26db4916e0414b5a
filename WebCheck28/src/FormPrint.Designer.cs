using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace WebCheck28
{
	[DesignerGenerated()]
	internal partial class FormPrint : Form
	{
		private string Okruglit(string m)
		{
			return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
		}
	}
}
