using System.Data.SQLite;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Amazon;
using Amazon.S3;
using Amazon.S3.Model;
using Microsoft.VisualBasic;

namespace WebCheck12
{
    internal partial class PrintExportCheck
    {

        private string Okruglit(string m)
        {
            // FormatNumber keeps one decimal, e.g. "12.34" becomes "12.3"; grouping and separators
            // follow regional settings.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), true);
        }
    }
}
