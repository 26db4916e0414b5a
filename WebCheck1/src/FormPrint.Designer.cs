namespace WebCheck1 {
    using Microsoft.VisualBasic.CompilerServices;
    
    
    internal partial class FormPrint : System.Windows.Forms.Form {
        private string Okruglit(string m) {
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault), true);
        }
    }
}
