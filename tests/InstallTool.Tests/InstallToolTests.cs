/*
 * Runs InstallTool.exe as a child process against a copy of IIS configuration files, then inspects
 * those files and the tool's log. The constructor copies the iis-config folder into a GUID-named
 * root. Run points the tool at that copy through IIS_CONFIG_FOLDER, points every temp variable at
 * the root's temp folder, and reads the log from there after exit. Toggle loads the authentication
 * feature through the IIS Manager client classes and chooses its single method task. Because xUnit
 * makes a new instance for each test and Dispose deletes the root, every test starts from a fresh
 * copy.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Microsoft.Web.Administration;
using Microsoft.Web.Management.Client;
using Microsoft.Web.Management.Client.Extensions;
using Stubs.IisManagement;
using Xunit;

// Runs InstallTool.exe as setup would, against a copy of an IIS configuration folder; its log
// goes to the temp folder, which each run gets of its own.
public class InstallToolTests : IDisposable
{
    /// <summary>
    /// The GUID keeps repeated or parallel runs from sharing a root.
    /// </summary>
    private readonly string root = Path.Combine(Path.GetTempPath(), "installtool-" + Guid.NewGuid().ToString("N"));
    private string Config { get { return Path.Combine(root, "config"); } }

    public InstallToolTests()
    {
        Directory.CreateDirectory(Config);
        Directory.CreateDirectory(Path.Combine(root, "temp"));
        foreach (string f in Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "iis-config")))
            File.Copy(f, Path.Combine(Config, Path.GetFileName(f)));
    }

    public void Dispose()
    {
        Directory.Delete(root, true);
    }

    private int Run(string arguments, out string log, string configFolder = null)
    {
        string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "InstallTool.exe");
        // Under Mono the exe is not started directly: mono is the program, and the quoted exe path
        // comes first in its arguments.
        bool mono = Type.GetType("Mono.Runtime") != null;
        var psi = new ProcessStartInfo(mono ? "mono" : exe, (mono ? "\"" + exe + "\" " : "") + arguments) { UseShellExecute = false };
        // A test can pass configFolder to point the tool at a folder other than the copy, such as
        // one that does not exist.
        psi.EnvironmentVariables["IIS_CONFIG_FOLDER"] = configFolder ?? Config;
        // TMPDIR, TEMP and TMP are all set, so the log lands in the root's temp folder whichever
        // variable the runtime reads.
        psi.EnvironmentVariables["TMPDIR"] = psi.EnvironmentVariables["TEMP"] = psi.EnvironmentVariables["TMP"] = Path.Combine(root, "temp");
        using (Process p = Process.Start(psi))
        {
            p.WaitForExit();
            // The log is read only after the process has exited; if the file is missing, this
            // throws and the test fails.
            log = File.ReadAllText(Path.Combine(root, "temp", "TORLATIX WelleLia 11 Authentication Module.log"));
            return p.ExitCode;
        }
    }

    private string Administration()
    {
        return File.ReadAllText(Path.Combine(Config, "administration.config"));
    }

    // Chooses the authentication method's toggle at a configuration path, as the IIS Manager would.
    private void Toggle(string path)
    {
        // The management classes get the same copied folder through ServerManager's own variable,
        // so a toggle edits the copy's applicationHost.config.
        Environment.SetEnvironmentVariable(ServerManager.ConfigFolderVariable, Config);
        var host = new ManagerHost(path);
        // Single requires exactly one AuthenticationFeature at the path, and the assertion below
        // requires exactly one MethodTaskItem and a true result from Choose.
        AuthenticationFeature feature = host.GetExtensions(typeof(AuthenticationFeature)).Cast<AuthenticationFeature>().Single();
        feature.Load();
        TaskList tasks = feature.GetTaskList();
        Assert.True(host.Choose(tasks, tasks.GetTaskItems().OfType<MethodTaskItem>().Single()));
    }

    [Fact]
    public void InstallThenUninstall()
    {
        string log;
        Assert.Equal(0, Run("/i", out log));
        Assert.Contains("Installation mode: install", log);
        Assert.Contains("Installation Successfully finished", log);
        Assert.Contains("CustomAuthenticationModuleProvider", Administration());
        Assert.True(File.Exists(Path.Combine(Config, "schema", "WelleLiaAuthentication_schema.xml")));
        // Toggling at the root path and at a site path leaves section values in two places, and
        // the uninstall below must remove both.
        Toggle("");
        Toggle("Open Site");
        Assert.Contains("<welleLiaAuthentication", File.ReadAllText(Path.Combine(Config, "applicationHost.config")));

        // "/UNINSTALL" is logged as uninstall, so the switch is matched without regard to case.
        Assert.Equal(0, Run("/UNINSTALL", out log));
        Assert.Contains("Installation mode: uninstall", log);
        Assert.DoesNotContain("CustomAuthenticationModuleProvider", Administration());
        // no value of the section is left without its declaration, at server level or in a <location>
        Assert.DoesNotContain("welleLiaAuthentication", File.ReadAllText(Path.Combine(Config, "applicationHost.config")));
    }

    [Theory]
    [InlineData("/x")]
    [InlineData("/i /u")]
    public void UnknownSwitchOrSeveralPrintUsageAndChangeNothing(string arguments)
    {
        // administration.config is captured first and must read the same afterwards, so a usage
        // run writes nothing to it.
        string before = Administration(), log;
        // A bad or repeated switch still exits with 0; only the log shows the usage text.
        Assert.Equal(0, Run(arguments, out log));
        Assert.Contains("Usage:", log);
        Assert.DoesNotContain("Installation mode", log);
        Assert.Equal(before, Administration());
    }

    [Fact]
    public void NoSwitchRunsOnlyTheCommonPart()
    {
        string log;
        // An empty argument string is not a usage error: the run exits 0 and logs that something
        // "is not declared".
        Assert.Equal(0, Run("", out log));
        Assert.Contains("is not declared", log);
        Assert.DoesNotContain("Usage:", log);
    }

    [Fact]
    public void MissingIisConfigurationFailsWithMinusOne()
    {
        string log;
        int code = Run("/i", out log, Path.Combine(root, "no-iis"));
        // The cast to sbyte keeps only the low byte, so both 255 and -1 compare as -1.
        Assert.Equal(-1, (int)(sbyte)code); // 255 where exit codes are one byte
        Assert.Contains("Installation failed", log);
    }
}
