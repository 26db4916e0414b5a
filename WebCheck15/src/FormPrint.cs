namespace WebCheck15
{
    using Microsoft.VisualBasic;
    using System.Drawing.Imaging;
    using System.Windows.Forms;

    internal partial class FormPrint : System.Windows.Forms.Form
    {
        /// <summary>
        /// Parses the string, rounds it to one decimal place in the current culture's number format
        /// (2.36 gives 2.4), then passes that text to All.Bablo.
        /// </summary>
        private string Okruglit(string m)
        {
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }


    }
}
