using System.Windows.Forms;
using Microsoft.VisualBasic;
using Newtonsoft.Json;

namespace WebCheck5
{
    partial class PrintExportCheck
    {
        #region Функції для округлення грн.

        /// <summary>
        /// Округлення до 1 знаку після крапки.
        /// </summary>
        string Okruglit(string m)
        {
            // FormatNumber keeps one decimal using current regional settings, so 12.36 becomes
            // "12.4" before Bablo formats it.
            return All.Bablo(Strings.FormatNumber(All.StrToDouble(m), 1), true);
        } // Функція Okruglit
        #endregion
    }
}
