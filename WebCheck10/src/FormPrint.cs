using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace WebCheck10
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    partial class FormPrint : System.Windows.Forms.Form
    {
        string Okruglit(string m)
        {
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
