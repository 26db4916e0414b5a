/*
 * Rounds a numeric string to one decimal place and passes the formatted text to All.Bablo.
 */
using Microsoft.VisualBasic;
using System.Net.Http;
using WebCheck15;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Newtonsoft.Json.Converters;
namespace WebCheck15
{
	internal partial class PrintExportCheck
	{
        private string Okruglit(string m)
        {
            // If StrToDouble yields 3.46, FormatNumber with 1 digit gives "3.5" before Bablo
            // receives it.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        }
    }
}
