/*
 * Opens the register browser through ClassFiscal against a FiscalServer and checks its list rows:
 * one per numbered [Fns] entry except the one set to del, and an FN the server does not know shows
 * only its number.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Xunit;

public class BrowseBusinessesTests
{
    [Fact]
    public void ListsEveryRegisterWithItsBusinessAndShift()
    {
        using (var server = new FiscalServer("{'4000000001': {'TIN': '111', 'Name': 'Shop', 'Address': 'Kyiv', 'ShiftOpen': true, 'Cash': 0}," +
                                              " '4000000002': {'TIN': '222', 'Name': 'Cafe', 'Address': 'Lviv', 'ShiftOpen': false, 'Cash': 0}}"))
        {
            server.Settings("[Fns]\n1=4000000001\n2=del\n3=4000000002\n4=4000000009\n[4000000001]\nTIN=111\n[4000000002]\nTIN=222");
            string[] rows = null;
            EventHandler read = null;
            // Idle fires while the modal form's message loop runs, so the handler can read the
            // list then. Unsubscribing first keeps it to one run, and read starts as null so the
            // lambda can refer to itself.
            read = (s, e) =>
            {
                Form form = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal);
                if (form == null) return;
                Application.Idle -= read;
                rows = ((ListView)form.Controls[0]).Items.Cast<ListViewItem>()
                    .Select(item => string.Join("|", item.SubItems.Cast<ListViewItem.ListViewSubItem>().Select(c => c.Text))).ToArray();
                // Closing the modal form ends its dialog loop, which lets the call below return.
                form.Close();
            };
            Application.Idle += read;
            new WebCheck0.ClassFiscal().ShowBrowseBusinesses();
            Assert.Equal(new[] { "4000000001|111|Shop|Kyiv|відкрита", "4000000002|222|Cafe|Lviv|закрита", "4000000009||unknown FN 4000000009||" }, rows);
        }
    }
}
