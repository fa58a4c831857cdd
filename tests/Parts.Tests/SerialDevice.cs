using System;
using System.Diagnostics;
using System.IO;
using System.IO.Ports;
using System.Text.RegularExpressions;
using System.Threading;

/// <summary>
/// A stubs/serial pty pair linked as COM&lt;n&gt; in the working folder, with its device end open.
/// What is written there reaches the framer through its port's DataReceived thread.
/// </summary>
sealed class SerialDevice : IDisposable {
    public readonly SerialPort Device;
    readonly int socatPid;
    readonly string link;

    public SerialDevice(int port) {
        string dir = Directory.GetCurrentDirectory();
        string root = AppDomain.CurrentDomain.BaseDirectory;
        while (!File.Exists(Path.Combine(root, "stubs/serial/start.sh"))) root = Path.GetDirectoryName(root.TrimEnd('/'));
        var start = new ProcessStartInfo("bash", "\"" + Path.Combine(root, "stubs/serial/start.sh") + "\" " + port + " \"" + dir + "\"") {
            RedirectStandardOutput = true, UseShellExecute = false };
        using (Process p = Process.Start(start)) {
            string output = p.StandardOutput.ReadToEnd();
            p.WaitForExit();
            socatPid = int.Parse(Regex.Match(output, @"socat pid: (\d+)").Groups[1].Value);
        }
        link = Path.Combine(dir, "COM" + port);
        Device = new SerialPort(link + ".device", 19200) { ReadTimeout = 3000 };
        Device.Open();
    }

    public void Write(byte[] bytes) {
        Device.Write(bytes, 0, bytes.Length);
    }

    public byte[] Read(int count) {
        byte[] buffer = new byte[count];
        int got = 0;
        while (got < count) got += Device.Read(buffer, got, count - got);
        return buffer;
    }

    /// <summary>Waits, five seconds at most, until the program has done what the condition checks.</summary>
    public static void WaitUntil(Func<bool> condition) {
        for (int i = 0; i < 500 && !condition(); i++) Thread.Sleep(10);
    }

    public void Dispose() {
        Device.Close();
        try { Process.GetProcessById(socatPid).Kill(); } catch (ArgumentException) { }
        File.Delete(link);
        File.Delete(link + ".device");
    }
}
