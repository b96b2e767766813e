using System;
using System.Diagnostics;
using System.IO;
using System.IO.MemoryMappedFiles;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Xunit;

// The watchdog's two jobs, each run from a temporary folder that holds the stand-in
// AFormFiller.exe, so that no run reaches the message box.
public class ReloaderTests
{
    private const string FirstArgument = "./Tool/JaJp/AFormFiller.ini=XlVvE0Mt4iuNgF0WBD9sFS4u4";
    private const string RelaunchArgument = FirstArgument + "v3endeDk5b8cQ51lccMTOWASY8IN2h9eJ3HrBrFO";

    private static string NewRunFolder()
    {
        string built = AppDomain.CurrentDomain.BaseDirectory;
        string dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        foreach (string name in new[] { "AFormFillerReloader.exe", "AFormFillerReloader.Settings.dll", "AFormFiller.exe" })
            File.Copy(Path.Combine(built, name), Path.Combine(dir, name));
        return dir;
    }

    private static string[] WaitForLog(string dir, int lines)
    {
        string log = Path.Combine(dir, "AFormFiller.log");
        for (var clock = Stopwatch.StartNew(); clock.Elapsed < TimeSpan.FromSeconds(30); Thread.Sleep(100))
        {
            if (File.Exists(log) && File.ReadAllLines(log).Length >= lines)
                break;
        }
        return File.Exists(log) ? File.ReadAllLines(log) : new string[0];
    }

    [Fact]
    public void StartedWithJaJp_LaunchesTheMainProgram()
    {
        string dir = NewRunFolder();
        Process watchdog = Process.Start(new ProcessStartInfo("mono", "AFormFillerReloader.exe JaJp")
        {
            WorkingDirectory = dir,
            UseShellExecute = false,
        });
        try
        {
            Assert.Equal(new[] { FirstArgument }, WaitForLog(dir, 1));
        }
        finally
        {
            Process.GetProcessById(watchdog.Id).Kill();
            watchdog.WaitForExit(10000);
        }
    }

    [Fact]
    public void EndOfRunMarker_RelaunchesTheMainProgramAndCloses_UnlessItSaysNotTo()
    {
        string dir = NewRunFolder();
        string before = Environment.CurrentDirectory;
        Environment.CurrentDirectory = dir;
        try
        {
            RunWithMarker("VqmGWxLDDGQrKMSShDPIYo8ZsMp2L");
            Assert.Equal(new[] { RelaunchArgument }, WaitForLog(dir, 1));

            RunWithMarker("4wrUGVXPDYPXM7lnR5POEm2Q3dvbhxn77");
            Assert.Equal(new[] { RelaunchArgument }, File.ReadAllLines(Path.Combine(dir, "AFormFiller.log")));
        }
        finally
        {
            Environment.CurrentDirectory = before;
        }
    }

    // Runs the program's form until it closes itself, with the marker made in this process.
    private static void RunWithMarker(string marker)
    {
        byte[] text = Encoding.ASCII.GetBytes(marker);
        using (MemoryMappedFile map = MemoryMappedFile.CreateOrOpen("2BW5OmpHP0ACJ4Po7h6DafQTr8sslbt4", 64))
        using (MemoryMappedViewAccessor view = map.CreateViewAccessor())
        using (var guard = new System.Windows.Forms.Timer { Interval = 20000 })
        {
            view.WriteArray(0, new byte[64], 0, 64);
            view.WriteArray(0, text, 0, text.Length);
            ReloaderForm form = MyModuleHolders.GetForms().GetReloaderForm();
            bool timedOut = false;
            guard.Tick += (s, e) => { timedOut = true; form.Close(); };
            guard.Start();
            Application.Run(form);
            Assert.False(timedOut, "the watchdog did not close by itself");
        }
    }
}
