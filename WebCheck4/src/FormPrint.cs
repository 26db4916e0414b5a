/*
 * Parses a numeric string, formats it to one decimal place, then passes the text to All.Bablo with
 * true.
 */
using System.Windows.Forms;
using Microsoft.VisualBasic;
using static All;

namespace WebCheck4
{
    partial class FormPrint : Form
    {
        string Okruglit(string m)
        {
            // Leading digit, negative parentheses and digit grouping follow the regional defaults.
            return All.Bablo(Strings.FormatNumber(StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
