using System.Windows.Forms;

using Microsoft.VisualBasic;

namespace WebCheck26
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    internal partial class FormPrint : System.Windows.Forms.Form
    {
        private string Okruglit(string m)
        {
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
