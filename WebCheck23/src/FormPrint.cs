/*
 * Part of the print form that rounds a numeric string to one decimal place before passing it to
 * All.Bablo.
 */
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.FileIO;
using Newtonsoft.Json;
namespace WebCheck23
{
	[DesignerGenerated]
	internal partial class FormPrint : Form
	{
        private string Okruglit(string m)
        {
            // Strings.FormatNumber rounds to one decimal using current-culture separators: if
            // All.StrToDouble yields 12.34, "12.3" goes to All.Bablo with true.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }


	}
}
