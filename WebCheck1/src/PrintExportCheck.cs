/*
 * Reformats a numeric string to one decimal place for the check export class.
 */
using System.Data.OleDb;
using System.Windows.Forms;
using Microsoft.VisualBasic;


namespace WebCheck1
{
/// <summary>
    /// преобразование чека в PDF_Файл
    /// </summary>
    internal partial class PrintExportCheck
    {
        private string Okruglit(string m)
        {
            // Converts the text to a double, formats it rounded to one decimal digit, then passes
            // that to All.Bablo.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
     }
}
