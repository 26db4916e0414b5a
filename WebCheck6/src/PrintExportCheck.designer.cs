using System.Runtime.Remoting.Contexts;
using System.Web;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace WebCheck6
{
    partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
