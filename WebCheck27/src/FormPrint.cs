/*
 * Adds to the print form a helper that reformats a numeric string to one decimal place.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;

namespace WebCheck27
{
    [DesignerGenerated]
    internal partial class FormPrint : Form
    {
        /// <summary>
        /// Parses the text to a double, formats it with one decimal digit using regional defaults,
        /// then hands the result to All.Bablo.
        /// </summary>
        private string Okruglit(string m) => All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
    }
}
