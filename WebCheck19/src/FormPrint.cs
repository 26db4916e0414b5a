namespace WebCheck19 {
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    partial class FormPrint : System.Windows.Forms.Form
    {
        private string Okruglit(string m)
        {
            // Parses m to a double, formats it to one decimal place with regional defaults (12.34
            // becomes 12.3), then passes that text to All.Bablo with true.
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault), true);
        }
    }
}
