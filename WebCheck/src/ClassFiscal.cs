using System;
using System.IO;
using System.Xml.Linq;
using Newtonsoft.Json.Linq;

namespace WebCheck
{
    /// <summary>
    /// Drives one register through the fiscal server: binds it, opens it, closes its shift with a
    /// Z report, tops up its offline numbers and keeps a status of the last step.
    /// </summary>
    public partial class ClassFiscal
    {
        internal static string SettingsPath =>
            System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "WebCheck", "settings.ini");

        public ServerSetGet ServerSetGet { get; } = new ServerSetGet();

        /// <summary>The FN of the register that is initialized and not yet finalized; "" when none.</summary>
        public string StatusFN { get; private set; } = "";

        private string statusFN = "", fiscalNumber = "", message = "";
        private bool shiftOpen;

        private static string Parameter(string xml, string name) =>
            (string)XElement.Parse(xml).Element("Parameters")?.Attribute(name) ?? "";

        /// <summary>
        /// One request to the server; null, with the reason in the status, when the server
        /// refuses or can't be reached.
        /// </summary>
        private JObject Send(object request)
        {
            JObject answer = ServerSetGet.Call(request);
            if (answer == null)
                message = "Немає зв'язку з фіскальним сервером";
            else if (answer["Error"] != null)
            {
                message = (string)answer["Error"];
                answer = null;
            }
            return answer;
        }

        /// <summary>
        /// Binds the register to its base folder and its taxpayer without opening it. True with
        /// OffLine set when the server can't be reached.
        /// </summary>
        public bool InitializationFormal(string FN, string Path, string TIN)
        {
            if (string.IsNullOrWhiteSpace(FN) || !Directory.Exists(Path)) return false;
            ServerSetGet.FN = FN.Trim();
            ServerSetGet.Path = Path;
            ServerSetGet.TIN = TIN;
            JObject answer = ServerSetGet.Call(new { Command = "State", FN = ServerSetGet.FN, TIN });
            return answer == null || answer["Error"] == null;
        }

        /// <summary>Opens the register named by FN when the server knows it.</summary>
        public bool Initialization(string xml)
        {
            string fn = Parameter(xml, "FN");
            JObject state = Send(new { Command = "State", FN = fn });
            statusFN = fn;
            if (state == null) return false;
            shiftOpen = (bool)state["ShiftOpen"];
            message = "Ініціалізовано";
            StatusFN = fn;
            return true;
        }

        /// <summary>
        /// Closes an open shift with a Z report; with shiftCashInOut='1' the cash balance is first
        /// taken out by a service withdrawal. A closed shift sends nothing.
        /// </summary>
        public void ReportZ(string xml)
        {
            string fn = Parameter(xml, "FN");
            statusFN = fn;
            JObject state = Send(new { Command = "State", FN = fn });
            if (state == null) return;
            shiftOpen = (bool)state["ShiftOpen"];
            if (!shiftOpen)
            {
                message = "Зміна закрита, Z-звіт не потрібен";
                return;
            }
            decimal cash = (decimal)state["Cash"];
            string operatorId = Parameter(xml, "Operatorid");
            if (Parameter(xml, "shiftCashInOut") == "1" && cash > 0)
            {
                JObject output = Send(new { Command = "ServiceOutput", FN = fn, Operatorid = operatorId, Amount = cash });
                if (output == null) return;
                fiscalNumber = (string)output["FiscalNumber"];
            }
            JObject z = Send(new { Command = "ZReport", FN = fn, Operatorid = operatorId });
            if (z == null) return;
            fiscalNumber = (string)z["FiscalNumber"];
            shiftOpen = false;
            message = "Z-звіт, зміну закрито";
        }

        /// <summary>The status as one XML element: FN, shift, last fiscal number, message.</summary>
        public string StatusBarXML() =>
            new XElement("StatusBar", new XAttribute("FN", statusFN), new XAttribute("Shift", shiftOpen ? "open" : "closed"),
                new XAttribute("FiscalNumber", fiscalNumber), new XAttribute("Message", message)).ToString();

        /// <summary>Closes the register.</summary>
        public void Finalization(string xml)
        {
            StatusFN = "";
        }
    }
}
