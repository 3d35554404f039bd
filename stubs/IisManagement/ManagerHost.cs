// Stand-in for the IIS Manager's own loading of plug-ins (the manager program is not to be had):
// for one configuration path it reads the module providers and modules registered in
// administration.config, creates each provider that supports the scope, creates its client module
// and initializes it with the services the manager hands a module (the extensibility manager and
// the connection). A host program or test then reaches the registered extensions and chooses task
// items, as the manager's window would.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using Microsoft.Web.Administration;
using Microsoft.Web.Management.Client;
using Microsoft.Web.Management.Server;
using Module = Microsoft.Web.Management.Client.Module;

namespace Stubs.IisManagement
{
    public sealed class ManagerHost : IServiceProvider, IExtensibilityManager, IManagementContext
    {
        private readonly Dictionary<Type, List<object>> extensions = new Dictionary<Type, List<object>>();
        private readonly Connection connection;

        /// <param name="configurationPath">"" for the server, else a site or application path such as "Default Web Site/app".</param>
        public ManagerHost(string configurationPath)
        {
            configurationPath = (configurationPath ?? "").Trim('/');
            connection = new Connection(configurationPath.Length == 0 ? null : configurationPath);
            Scope = configurationPath.Length == 0 ? ManagementScope.Server
                : configurationPath.IndexOf('/') < 0 ? ManagementScope.Site : ManagementScope.Application;
            Modules = new List<Module>();

            Configuration admin = new ServerManager().GetAdministrationConfiguration();
            var providerTypes = new Dictionary<string, string>();
            foreach (ConfigurationElement p in admin.GetSection("moduleProviders").GetCollection())
                providerTypes[(string)p["name"]] = (string)p["type"];
            foreach (ConfigurationElement m in admin.GetSection("modules").GetCollection())
            {
                string typeName;
                if (!providerTypes.TryGetValue((string)m["name"], out typeName)) continue;
                var provider = (ModuleProvider)Activator.CreateInstance(Type.GetType(typeName, true));
                provider.Name = (string)m["name"];
                if (!provider.SupportsScope(Scope)) continue;
                ModuleDefinition definition = provider.GetModuleDefinition(this);
                var module = (Module)Activator.CreateInstance(Type.GetType(definition.ClientModuleTypeName, true));
                module.InitializeModule(this, new ModuleInfo(provider, definition));
                Modules.Add(module);
            }
        }

        public ManagementScope Scope { get; private set; }

        public List<Module> Modules { get; private set; }

        public object GetService(Type serviceType)
        {
            if (serviceType == typeof(IExtensibilityManager)) return this;
            if (serviceType == typeof(Connection)) return connection;
            return null;
        }

        public void RegisterExtension(Type extensibilityType, object extension)
        {
            List<object> list;
            if (!extensions.TryGetValue(extensibilityType, out list)) extensions[extensibilityType] = list = new List<object>();
            list.Add(extension);
        }

        public ICollection GetExtensions(Type extensibilityType)
        {
            List<object> list;
            return extensions.TryGetValue(extensibilityType, out list) ? list.ToArray() : new object[0];
        }

        /// <summary>Chooses a task item as a click in the task pane would: disabled items do nothing.</summary>
        public bool Choose(TaskList taskList, MethodTaskItem item)
        {
            if (!item.Enabled) return false;
            MethodInfo method = taskList.GetType().GetMethod(item.MethodName, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, Type.EmptyTypes, null);
            try
            {
                method.Invoke(taskList, null);
            }
            catch (TargetInvocationException e)
            {
                throw e.InnerException;
            }
            return true;
        }
    }
}
