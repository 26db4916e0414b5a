/*
 * Lists the registers named in the [Fns] section of settings.ini in a modal table, one row per
 * register. The FN and TIN come from a freshly parsed settings file. Name, address and shift state
 * come from one State request per register. A failed request leaves the reason that Send stored in
 * the shared message field, which StatusBarXML also reports.
 */
using System.Windows.Forms;
using Newtonsoft.Json.Linq;

namespace WebCheck
{
    public partial class ClassFiscal
    {
        /// <summary>
        /// A modal window listing the registers of settings.ini ([Fns] 1 to IndexMaxFn, "del"
        /// skipped): FN, TIN, and from the fiscal server the business unit and its shift.
        /// </summary>
        public void ShowBrowseBusinesses()
        {
            IniParser settings = new IniParser(SettingsPath);
            settings.Parse();
            using (Form form = new Form { Text = "Підприємства", Width = 900, Height = 400, StartPosition = FormStartPosition.CenterScreen })
            {
                ListView list = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, GridLines = true };
                foreach (string caption in new[] { "ФН", "ІПН", "Назва", "Адреса", "Зміна" })
                    list.Columns.Add(caption, 170);
                // Keys run from 1 to the highest numeric key; a missing number reads as "" and is
                // skipped.
                for (int i = 1; i <= settings.IndexMaxFn(); i++)
                {
                    string fn = settings["Fns", i.ToString()];
                    if (fn == "" || fn.ToLower() == "del") continue;
                    JObject state = Send(new { Command = "State", FN = fn });
                    ListViewItem row = list.Items.Add(fn);
                    row.SubItems.Add(settings.ItemFN(fn, "TIN"));
                    // When State fails, the Name column shows the failure reason and the other two
                    // cells stay empty.
                    row.SubItems.AddRange(state == null
                        ? new[] { message, "", "" }
                        : new[] { (string)state["Name"], (string)state["Address"], (bool)state["ShiftOpen"] ? "відкрита" : "закрита" });
                }
                form.Controls.Add(list);
                // ShowDialog blocks until the window is closed, then the using block disposes the
                // form.
                form.ShowDialog();
            }
        }
    }
}
