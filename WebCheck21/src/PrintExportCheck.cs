/*
 * Parses a numeric string, formats it with one decimal digit, and passes that text to All.Bablo
 * with true.
 */
using System.Linq.Expressions;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Windows.Forms;
using Microsoft.VisualBasic;



namespace WebCheck21
{
    internal partial class PrintExportCheck
    {

        private string Okruglit(string m)
        {
            // FormatNumber with 1 rounds to one fractional digit: 12.345 gives "12.3" where a
            // period is the decimal separator.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
