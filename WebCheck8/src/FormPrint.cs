/*
 * Reformats a numeric string to one decimal place for the print form.
 */
namespace WebCheck8
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated]
    internal partial class FormPrint : global::System.Windows.Forms.Form
    {
        private string Okruglit(string m)
        {
            // FormatNumber rounds to one decimal using the current culture, so 3.46 becomes "3.5"
            // before All.Bablo receives it.
            return All.Bablo(Microsoft.VisualBasic.Strings.FormatNumber(All.StrToDouble(m), 1, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault), true);
        }
    }
}
