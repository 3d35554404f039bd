/*
 * Copies the launcher, its ClickOnce library and ScanStationFC into a new temp folder for each
 * test. It then runs the launcher there with CLICKONCE_UPDATE_LOCATION set and checks both the
 * ClickOnceLauncher.ini it may write and what the started ScanStationFC prints. The tests show the
 * ini keeps only the scheme and host of an http or https location, and is written empty for a file
 * location. A start without a location writes no ini, and a later location does not replace one
 * already written. ScanStationFC is started in every case.
 */
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

// Runs the launcher as its own process in a fresh install folder, as a ClickOnce start would.
public class LauncherTests
{
    /// <summary>
    /// Launch starts Files[0], so the launcher has to stay first in this array.
    /// </summary>
    private static readonly string[] Files = { "ScanStationFCLauncher.exe", "Stubs.ClickOnce.dll", "ScanStationFC.exe" };

    private static string NewInstallFolder()
    {
        string dir = Path.Combine(Path.GetTempPath(), "launcher-" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        foreach (string f in Files)
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), Path.Combine(dir, f));
        return dir;
    }

    private static string Launch(string dir, string updateLocation)
    {
        bool mono = Type.GetType("Mono.Runtime") != null;
        // Under Mono the launcher's bare file name is passed as the argument and resolved against
        // WorkingDirectory; otherwise its full path is started with no arguments.
        var psi = new ProcessStartInfo(mono ? "mono" : Path.Combine(dir, Files[0]), mono ? Files[0] : "")
        {
            WorkingDirectory = dir, UseShellExecute = false, RedirectStandardOutput = true
        };
        // A null location stands for a start without ClickOnce, and the variable is then set to an
        // empty string rather than left out.
        psi.EnvironmentVariables["CLICKONCE_UPDATE_LOCATION"] = updateLocation ?? "";
        using (Process p = Process.Start(psi))
        {
            string output = p.StandardOutput.ReadToEnd(); // ends when ScanStationFC, which inherits it, is done too
            p.WaitForExit();
            return output;
        }
    }

    private static string Ini(string dir)
    {
        string ini = Path.Combine(dir, "ClickOnceLauncher.ini");
        // Trailing line breaks are trimmed so that tests compare the bare value; null means that
        // no ini was written at all.
        return File.Exists(ini) ? File.ReadAllText(ini).TrimEnd('\r', '\n') : null;
    }

    [Fact]
    public void FirstRunWritesServerAndStartsScanStation()
    {
        string dir = NewInstallFolder();
        string output = Launch(dir, "http://scan.example:8080/Monitoring/ScanStationInstall/ScanStationFCLauncher.application");
        // The port and the path are dropped, leaving only the scheme and the host.
        Assert.Equal("http://scan.example", Ini(dir));
        Assert.Contains("ScanStationFC: server http://scan.example", output);
        Directory.Delete(dir, true);
    }

    [Theory]
    [InlineData("https://secure.example/ScanStationFCLauncher.application", "https://secure.example")]
    [InlineData("file://share/install/ScanStationFCLauncher.application", "")]
    public void SchemeOfUpdateLocation(string location, string expected)
    {
        string dir = NewInstallFolder();
        Launch(dir, location);
        Assert.Equal(expected, Ini(dir));
        Directory.Delete(dir, true);
    }

    [Fact]
    public void LaterRunsAndUndeployedStartsWriteNothingButStillLaunch()
    {
        string dir = NewInstallFolder();
        // Without a location nothing is written, yet ScanStationFC still starts and reports that
        // it found no ini.
        Assert.Contains("no ClickOnceLauncher.ini", Launch(dir, null));
        Assert.Null(Ini(dir));
        Launch(dir, "http://first.example/a.application");
        // The second location is ignored: both the ini and the started program keep the first
        // server.
        string output = Launch(dir, "http://second.example/a.application");
        Assert.Equal("http://first.example", Ini(dir));
        Assert.Contains("server http://first.example", output);
        Directory.Delete(dir, true);
    }
}
