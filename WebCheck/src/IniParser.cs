using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace WebCheck
{
    /// <summary>
    /// Reads an ini file: [section] lines, key=value lines and ; comments. Section and key names
    /// ignore case, values are trimmed, and a missing key gives "".
    /// </summary>
    public class IniParser
    {
        private readonly string path;
        private readonly Dictionary<string, Dictionary<string, string>> sections = new Dictionary<string, Dictionary<string, string>>(StringComparer.OrdinalIgnoreCase);

        public IniParser(string path)
        {
            this.path = path;
        }

        /// <summary>Reads the file; False when it can't be read.</summary>
        public bool Parse()
        {
            sections.Clear();
            if (!File.Exists(path)) return false;
            Dictionary<string, string> section = Section("");
            foreach (string raw in File.ReadAllLines(path))
            {
                string line = raw.Trim();
                int equals = line.IndexOf('=');
                if (line.StartsWith("[") && line.EndsWith("]"))
                    section = Section(line.Substring(1, line.Length - 2).Trim());
                else if (!line.StartsWith(";") && equals > 0)
                    section[line.Substring(0, equals).Trim()] = line.Substring(equals + 1).Trim();
            }
            return true;
        }

        private Dictionary<string, string> Section(string name)
        {
            if (!sections.TryGetValue(name, out Dictionary<string, string> section))
                sections[name] = section = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            return section;
        }

        public string this[string section, string key] => GetString(section, key, "");

        public string GetString(string section, string key, string defaultValue) =>
            sections.TryGetValue(section, out Dictionary<string, string> s) && s.TryGetValue(key, out string value) ? value : defaultValue;

        /// <summary>The highest numeric key of [Fns]; 0 when there is none.</summary>
        public int IndexMaxFn() =>
            sections.TryGetValue("Fns", out Dictionary<string, string> fns)
                ? fns.Keys.Select(k => int.TryParse(k, out int n) ? n : 0).DefaultIfEmpty(0).Max() : 0;

        /// <summary>A key of the register's own section [fn].</summary>
        public string ItemFN(string fn, string key) => this[fn, key];

        public string StringGetFn(string fn, string key) => ItemFN(fn, key);

        public int IntegerGetFn(string fn, string key) => int.TryParse(ItemFN(fn, key), out int n) ? n : 0;
    }
}
