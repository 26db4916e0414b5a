using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace WebCheck
{
    /// <summary>
    /// A register's link to the fiscal server, whose address is [Global] Server= of settings.ini.
    /// </summary>
    public class ServerSetGet
    {
        public int PullNumber { get; set; }
        public int TypWork { get; set; }
        /// <summary>True only while a timer form of the library is shown; this library shows none.</summary>
        public bool FormTimerShow { get; }
        /// <summary>True when the last call to the fiscal server could not reach it.</summary>
        public bool OffLine { get; private set; }

        internal string FN = "", Path = "", TIN = "";

        /// <summary>
        /// Sends one request and gives the server's answer, or null when the server can't be
        /// reached (OffLine is then set).
        /// </summary>
        internal JObject Call(object request)
        {
            IniParser settings = new IniParser(ClassFiscal.SettingsPath);
            settings.Parse();
            try
            {
                HttpWebRequest http = (HttpWebRequest)WebRequest.Create(settings["Global", "Server"]);
                http.Method = "POST";
                http.ContentType = "application/json";
                http.Timeout = 5000;
                byte[] body = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(request));
                using (Stream s = http.GetRequestStream()) s.Write(body, 0, body.Length);
                using (WebResponse response = http.GetResponse())
                using (StreamReader reader = new StreamReader(response.GetResponseStream(), Encoding.UTF8))
                {
                    JObject answer = JObject.Parse(reader.ReadToEnd());
                    OffLine = false;
                    return answer;
                }
            }
            catch (Exception e) when (e is WebException || e is UriFormatException || e is NotSupportedException || e is IOException)
            {
                OffLine = true;
                return null;
            }
        }

        /// <summary>
        /// Keeps at least min offline fiscal numbers in the register's Path folder, one a line:
        /// below min, asks the server for max minus the count and appends them. False when min or
        /// max is not a whole number, or when the server refuses or can't be reached.
        /// </summary>
        public bool RequestOfflineNumbers(string min, string max)
        {
            if (!int.TryParse(min, out int minimum) || !int.TryParse(max, out int maximum)) return false;
            string file = System.IO.Path.Combine(Path, "OfflineNumbers.txt");
            int count = File.Exists(file) ? File.ReadAllLines(file).Count(l => l.Trim() != "") : 0;
            if (count >= minimum) return true;
            JObject answer = Call(new { Command = "OfflineNumbers", FN, TIN, Count = maximum - count });
            if (answer == null || answer["Error"] != null) return false;
            File.AppendAllLines(file, answer["Numbers"].Select(n => n.ToString()));
            return true;
        }
    }
}
