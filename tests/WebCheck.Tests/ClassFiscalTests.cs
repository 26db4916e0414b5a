/*
 * Drives ClassFiscal and IniParser against a FiscalServer process. The tests check both the text
 * the server prints for each document and the state the class reports afterwards. Each test builds
 * a new FiscalServer, which wipes and refills the WebCheck folder, and writes settings.ini before
 * creating ClassFiscal.
 */
using System.IO;
using System.Linq;
using System.Threading;
using WebCheck;
using Xunit;

public class ClassFiscalTests
{
    const string Registers = "{'4000000001': {'TIN': '111', 'Name': 'Shop', 'Address': 'Kyiv', 'ShiftOpen': true, 'Cash': 250.5}}";
    const string Fn = "<InputParameters><Parameters FN='4000000001' /></InputParameters>";

    /// <summary>
    /// Polls every 20 ms for about one second until the printed text holds at least lines newlines;
    /// "a\nb\n" splits into three parts, so lines = 2 stops there. On timeout it returns what is
    /// printed so far, and the assertion shows it.
    /// </summary>
    static string WaitPrinted(FiscalServer server, int lines)
    {
        for (int i = 0; i < 50 && server.Printed.Split('\n').Length <= lines; i++) Thread.Sleep(20);
        return server.Printed;
    }

    [Fact]
    public void ReportZWithdrawsTheCashAndClosesAnOpenShiftOnce()
    {
        using (var server = new FiscalServer(Registers))
        {
            server.Settings("");
            var fiscal = new ClassFiscal();
            Assert.True(fiscal.Initialization(Fn));
            Assert.Equal("4000000001", fiscal.StatusFN);
            fiscal.ReportZ("<InputParameters><Parameters FN='4000000001' Operatorid='' shiftCashInOut='1'/></InputParameters>");
            // The Cash of 250.5 in Registers is withdrawn as amount=250.50 before the Z report.
            // Carriage returns are removed because StringWriter.WriteLine ends lines with
            // Environment.NewLine.
            Assert.Equal("ServiceOutput FN=4000000001 fiscal=1 amount=250.50\nZReport FN=4000000001 fiscal=2\n", WaitPrinted(server, 2).Replace("\r", ""));
            Assert.Contains("Shift=\"closed\" FiscalNumber=\"2\"", fiscal.StatusBarXML());

            fiscal.ReportZ("<InputParameters><Parameters FN='4000000001' Operatorid=''/></InputParameters>");
            // A second Z report on the closed shift must print nothing, and there is no new line
            // to wait for, so a fixed pause comes before counting.
            Thread.Sleep(200);
            Assert.Equal(2, server.Printed.Count(c => c == '\n'));
            Assert.Contains("Зміна закрита", fiscal.StatusBarXML());
            fiscal.Finalization(Fn);
            Assert.Equal("", fiscal.StatusFN);
        }
    }

    [Fact]
    public void RequestOfflineNumbersTopsUpBelowMinOnly()
    {
        using (var server = new FiscalServer(Registers))
        {
            server.Settings("");
            string path = Path.Combine(FiscalServer.WebCheckDir, "base");
            Directory.CreateDirectory(path);
            var fiscal = new ClassFiscal();
            Assert.True(fiscal.InitializationFormal("4000000001", path, "111"));
            // A count that is not a number is refused. With an empty file, ("2", "5") fills it
            // with 1 to 5, and ("5", "8") then adds nothing because five numbers are already
            // there.
            Assert.False(fiscal.ServerSetGet.RequestOfflineNumbers("two", "5"));
            Assert.True(fiscal.ServerSetGet.RequestOfflineNumbers("2", "5"));
            string file = Path.Combine(path, "OfflineNumbers.txt");
            Assert.Equal(new[] { "1", "2", "3", "4", "5" }, File.ReadAllLines(file));
            Assert.True(fiscal.ServerSetGet.RequestOfflineNumbers("5", "8"));
            Assert.Equal(5, File.ReadAllLines(file).Length);
        }
    }

    [Fact]
    public void InitializationFormalRefusesWhatTheServerDoesNotKnowAndGoesOfflineWithoutIt()
    {
        using (var server = new FiscalServer(Registers))
        {
            string path = FiscalServer.WebCheckDir;
            server.Settings("");
            var fiscal = new ClassFiscal();
            Assert.False(fiscal.InitializationFormal("4000000001", Path.Combine(path, "missing"), "111"));
            Assert.False(fiscal.InitializationFormal("4000000009", path, "111"));
            Assert.False(fiscal.InitializationFormal("4000000001", path, "222"));
            Assert.False(fiscal.ServerSetGet.OffLine);
            // With the server process killed, the same valid call succeeds in offline mode and
            // Initialization fails. The using block calls Dispose again, which finds the process
            // exited and only waits.
            server.Dispose();
            Assert.True(fiscal.InitializationFormal("4000000001", path, "111"));
            Assert.True(fiscal.ServerSetGet.OffLine);
            Assert.False(fiscal.Initialization(Fn));
        }
    }

    [Fact]
    public void IniParserIgnoresCaseTrimsValuesAndSkipsComments()
    {
        string file = Path.GetTempFileName();
        File.WriteAllText(file, "[Fns]\n1=4000000001\n;9=4000000009\n3 = del \nx=y\n[4000000001]\nshiftCashInOut = 1\nOfflineMin=five\n");
        var ini = new IniParser(file);
        Assert.True(ini.Parse());
        // ;9 is a comment and x is not a number, so the highest numbered key is 3. "3 = del " is
        // stored trimmed and is found through the lowercase fns.
        Assert.Equal(3, ini.IndexMaxFn());
        Assert.Equal("del", ini["fns", "3"]);
        Assert.Equal("", ini["Fns", "9"]);
        Assert.Equal("1", ini.ItemFN("4000000001", "SHIFTCASHINOUT"));
        Assert.Equal(1, ini.IntegerGetFn("4000000001", "shiftCashInOut"));
        Assert.Equal(0, ini.IntegerGetFn("4000000001", "OfflineMin"));
        Assert.Equal("none", ini.GetString("Global", "Server", "none"));
        Assert.False(new IniParser(file + ".missing").Parse());
    }
}
