/*
 * Checks the IIS authentication module against a private copy of the IIS configuration. It covers
 * installing it, turning its section on and off through the management feature at server and site
 * level, and uninstalling it. Each test copies the configuration files into a fresh temp folder
 * and points ServerManager at it through an environment variable. Each test also calls InstallTool
 * first, because the feature, section and module only exist after installation.
 */
using System;
using System.IO;
using System.Linq;
using Microsoft.Web.Administration;
using Microsoft.Web.Management.Client;
using Microsoft.Web.Management.Client.Extensions;
using Stubs.IisManagement;
using Torlatix.WelleLia.Authentication.Net20.Management;
using Xunit;
using Setup = Torlatix.WelleLia.Authentication.InstallTool;

// One class: the tests share the process-wide IIS_CONFIG_FOLDER and run one after another.
public class AuthenticationModuleTests : IDisposable
{
    /// <summary>
    /// xUnit creates a new class instance for each test, so each test gets its own folder and
    /// config copy.
    /// </summary>
    private readonly string folder = Path.Combine(Path.GetTempPath(), "iis-" + Guid.NewGuid().ToString("N"));

    public AuthenticationModuleTests()
    {
        Directory.CreateDirectory(folder);
        foreach (string f in Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "iis-config")))
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)));
        // From here on, ServerManager reads and writes the copied files rather than the real IIS
        // configuration.
        Environment.SetEnvironmentVariable(ServerManager.ConfigFolderVariable, folder);
    }

    public void Dispose()
    {
        // Deletes the folder recursively. The environment variable keeps pointing at it until the
        // next test's constructor resets it.
        Directory.Delete(folder, true);
    }

    private static AuthenticationFeature Feature(ManagerHost host)
    {
        // Single throws unless exactly one AuthenticationFeature is registered. Load runs before
        // the tests read IsEnabled or the task list.
        AuthenticationFeature feature = host.GetExtensions(typeof(AuthenticationFeature)).Cast<AuthenticationFeature>().Single();
        feature.Load();
        return feature;
    }

    private static object Enabled(string path)
    {
        // A null path reads the server-level value. The result is a boxed attribute value, so the
        // tests compare it to boxed true or false.
        return new ServerManager().GetApplicationHostConfiguration().GetSection(CustomAuthenticationSection.SectionName, path)["enabled"];
    }

    [Fact]
    public void InstalledModuleTogglesTheSectionAtServerLevel()
    {
        Setup.Install();
        // An empty name means server level, where the section starts disabled and offers a single
        // Enable task.
        var host = new ManagerHost("");
        AuthenticationFeature feature = Feature(host);
        Assert.False(feature.IsEnabled);
        TaskList tasks = feature.GetTaskList();
        var toggle = (MethodTaskItem)tasks.GetTaskItems().Cast<TaskItem>().Single();
        Assert.Equal("Enable", toggle.Text);
        // Choose returns true when the toggle was applied. The value is then written to the
        // config, so a new host loading fresh sees it enabled and offers Disable.
        Assert.True(host.Choose(tasks, toggle));
        Assert.Equal(true, Enabled(null));

        AuthenticationFeature reloaded = Feature(new ManagerHost(""));
        Assert.True(reloaded.IsEnabled);
        Assert.Equal("Disable", reloaded.GetTaskList().GetTaskItems().Cast<TaskItem>().Single().Text);
    }

    [Fact]
    public void LockedSectionGreysTheToggleAndSaysWhy()
    {
        Setup.Install();
        // In the copied config the section is locked for this site. The toggle is shown disabled,
        // followed by a message item whose text names the lock.
        var host = new ManagerHost("Default Web Site");
        AuthenticationFeature feature = Feature(host);
        TaskList tasks = feature.GetTaskList();
        TaskItem[] items = tasks.GetTaskItems().Cast<TaskItem>().ToArray();
        Assert.False(items[0].Enabled);
        Assert.IsType<MessageTaskItem>(items[1]);
        Assert.Contains("locked", items[1].Text);
        // Choosing the disabled toggle fails and leaves the site value unchanged.
        Assert.False(host.Choose(tasks, (MethodTaskItem)items[0]));
        Assert.Equal(false, Enabled("Default Web Site"));

        // a site whose location allows the override is not locked and gets its own value
        var open = new ManagerHost("Open Site");
        AuthenticationFeature openFeature = Feature(open);
        TaskList openTasks = openFeature.GetTaskList();
        Assert.True(open.Choose(openTasks, (MethodTaskItem)openTasks.GetTaskItems().Cast<TaskItem>().Single()));
        Assert.Equal(true, Enabled("Open Site"));
        // The Open Site change was written at that site's location, so the server-level value
        // stays false.
        Assert.Equal(false, Enabled(null));
    }

    [Fact]
    public void UninstallReversesInstallAndRepeatsAreHarmless()
    {
        string applicationHost = File.ReadAllText(Path.Combine(folder, "applicationHost.config"));
        // Install runs twice after CommonPart. Afterwards there is still one module and one module
        // provider, so repeating the install adds no duplicates.
        Setup.CommonPart();
        Setup.Install();
        Setup.Install();
        Assert.Single(new ManagerHost("").Modules);
        Assert.Single(new ServerManager().GetAdministrationConfiguration().GetSection("moduleProviders").GetCollection());
        Setup.Uninstall();
        Assert.Empty(new ManagerHost("").Modules);
        Assert.False(File.Exists(Path.Combine(folder, "schema", "WelleLiaAuthentication_schema.xml")));
        // Once uninstalled, the section is no longer known, so reading it throws.
        Assert.Throws<InvalidOperationException>(() => Enabled(null));
        Assert.Empty(new ServerManager().GetApplicationHostConfiguration().GetSection("system.webServer/modules").GetCollection());
    }
}
