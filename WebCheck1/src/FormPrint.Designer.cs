namespace WebCheck1 {
    using Microsoft.VisualBasic.CompilerServices;
    
    
    internal partial class FormPrint : System.Windows.Forms.Form {
        private string Okruglit(string m) {
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber((object)All.StrToDouble(m), Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger("1"), Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault), true);
        }
    }
}
