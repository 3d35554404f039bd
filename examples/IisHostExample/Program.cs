// Example of the IIS Manager's part for 006 (the manager is not to be had): for one configuration
// path it loads the plug-ins registered in administration.config (run InstallTool /i first), finds
// the authentication method the module added to the Authentication list, loads it, lists its task
// items, chooses the toggle and reads the section back from applicationHost.config.
// Usage: IIS_CONFIG_FOLDER=<config folder> IisHostExample.exe ["Site name[/app]"]
using System;
using Microsoft.Web.Administration;
using Microsoft.Web.Management.Client;
using Microsoft.Web.Management.Client.Extensions;
using Stubs.IisManagement;
using Torlatix.WelleLia.Authentication.Net20.Management;

internal static class Program
{
    private static int Main(string[] args)
    {
        string path = args.Length > 0 ? args[0] : "";
        var host = new ManagerHost(path);
        Console.WriteLine("Scope: {0} '{1}', {2} module(s) loaded", host.Scope, path, host.Modules.Count);
        foreach (AuthenticationFeature feature in host.GetExtensions(typeof(AuthenticationFeature)))
        {
            feature.AuthenticationSettingsSaved += delegate { Console.WriteLine("  settings saved"); };
            feature.Load();
            Console.WriteLine("Authentication method '{0}' ({1}): {2}", feature.Name, feature.AuthenticationType, feature.IsEnabled ? "Enabled" : "Disabled");
            TaskList tasks = feature.GetTaskList();
            MethodTaskItem toggle = null;
            foreach (TaskItem item in tasks.GetTaskItems())
            {
                Console.WriteLine("  task [{0}] {1}{2}", item.Category, item.Text, item.Enabled ? "" : " (greyed)");
                if (item is MethodTaskItem) toggle = (MethodTaskItem)item;
            }
            Console.WriteLine(host.Choose(tasks, toggle) ? "Chose '" + toggle.Text + "'" : "'" + toggle.Text + "' is greyed, nothing changed");
            ConfigurationSection section = new ServerManager().GetApplicationHostConfiguration().GetSection(CustomAuthenticationSection.SectionName, path);
            Console.WriteLine("{0} enabled={1} in applicationHost.config", CustomAuthenticationSection.SectionName, section["enabled"]);
        }
        return 0;
    }
}
