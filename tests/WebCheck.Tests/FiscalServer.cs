/*
 * Runs a Python script as a child process that serves the given registers on a loopback port.
 * Every line the script prints is collected into Documents, and the tests read it through Printed.
 * The settings.ini that Settings writes names that port as the server.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;

/// <summary>
/// Starts the fiscal-server stand-in on a free loopback port with the given registers, and writes
/// a settings.ini that points the library at it.
/// </summary>
public sealed class FiscalServer : IDisposable
{
    public static readonly string Root = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../.."));
    public static readonly string WebCheckDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "WebCheck");
    public readonly string Url;
    public readonly StringWriter Documents = new StringWriter();
    private readonly Process process;

    public FiscalServer(string registersJson)
    {
        // Each new server deletes and recreates the WebCheck folder, so no files from an earlier
        // test carry over.
        if (Directory.Exists(WebCheckDir)) Directory.Delete(WebCheckDir, true);
        Directory.CreateDirectory(WebCheckDir);
        string registers = Path.Combine(WebCheckDir, "registers.json");
        File.WriteAllText(registers, registersJson.Replace('\'', '"'));
        // Port 0 asks the system for a free port, which is read back and then released so the
        // script can bind it.
        var listener = new TcpListener(IPAddress.Loopback, 0);
        listener.Start();
        int port = ((IPEndPoint)listener.LocalEndpoint).Port;
        listener.Stop();
        Url = "http://127.0.0.1:" + port + "/";
        // -u turns off Python output buffering, so each printed line reaches the pipe at once.
        process = Process.Start(new ProcessStartInfo("python3", $"-u \"{Root}/stubs/fiscal_server.py\" {port} \"{registers}\"")
        { UseShellExecute = false, RedirectStandardOutput = true });
        // Blocks until the script prints its first line; that line is not added to Documents.
        process.StandardOutput.ReadLine();
        new System.Threading.Thread(() =>
        {
            for (string line; (line = process.StandardOutput.ReadLine()) != null;)
                lock (Documents) Documents.WriteLine(line);
        }) { IsBackground = true }.Start();
    }

    /// <summary>Writes settings.ini: [Global] and [Fns] from the server, then the given lines.</summary>
    public void Settings(string rest, string server = null) =>
        File.WriteAllText(Path.Combine(WebCheckDir, "settings.ini"),
            $"[Global]\nServer={server ?? Url}\nWebCheckPRROManagementService=1\n{rest}\n");

    public string Printed { get { lock (Documents) return Documents.ToString(); } }

    public void Dispose()
    {
        if (!process.HasExited) process.Kill();
        process.WaitForExit();
    }
}
