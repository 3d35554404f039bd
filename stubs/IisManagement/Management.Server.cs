// Stand-in for the server side of the IIS Manager's extensibility API (Microsoft.Web.Management.Server),
// which is not to be had here: the base classes and types a feature's provider and service derive
// from or return. ManagementUnit reaches the configuration through the stand-in of
// Microsoft.Web.Administration at the scope (configuration path) of its connection.
using System;
using System.Collections.Generic;
using Microsoft.Web.Administration;

namespace Microsoft.Web.Management.Server
{
    public enum ManagementScope
    {
        Server,
        Site,
        Application
    }

    public interface IManagementContext
    {
        ManagementScope Scope { get; }
    }

    public abstract class ModuleProvider
    {
        public string Name { get; internal set; }

        public virtual string FriendlyName
        {
            get { return Name; }
        }

        public abstract Type ServiceType { get; }

        public abstract ModuleDefinition GetModuleDefinition(IManagementContext context);

        public abstract bool SupportsScope(ManagementScope scope);
    }

    public abstract class ConfigurationModuleProvider : ModuleProvider
    {
        protected abstract string ConfigurationSectionName { get; }
    }

    public sealed class ModuleDefinition
    {
        public ModuleDefinition(string name, string clientModuleTypeName)
        {
            Name = name;
            ClientModuleTypeName = clientModuleTypeName;
        }

        public string Name { get; private set; }

        public string ClientModuleTypeName { get; private set; }
    }

    [AttributeUsage(AttributeTargets.Method)]
    public sealed class ModuleServiceMethodAttribute : Attribute
    {
        public bool PassThrough { get; set; }
    }

    public abstract class ModuleService
    {
        protected internal ManagementUnit ManagementUnit { get; internal set; }
    }

    public abstract class ConfigurationAuthenticationModuleService : ModuleService
    {
        protected abstract string EnabledPropertyName { get; }

        protected abstract string SectionName { get; }
    }

    /// <summary>The configuration of one scope (server, site or application) and its commit.</summary>
    public sealed class ManagementUnit
    {
        private readonly ServerManager serverManager;

        internal ManagementUnit(ServerManager serverManager, string configurationPath)
        {
            this.serverManager = serverManager;
            Configuration = new ManagementConfiguration(serverManager, configurationPath);
        }

        public ManagementConfiguration Configuration { get; private set; }

        public void Update()
        {
            serverManager.CommitChanges();
        }
    }

    public sealed class ManagementConfiguration
    {
        private readonly ServerManager serverManager;
        private readonly string configurationPath;

        internal ManagementConfiguration(ServerManager serverManager, string configurationPath)
        {
            this.serverManager = serverManager;
            this.configurationPath = configurationPath;
        }

        public ConfigurationSection GetSection(string sectionPath, Type sectionType)
        {
            return serverManager.GetApplicationHostConfiguration().GetSection(sectionPath, sectionType, configurationPath);
        }
    }

    /// <summary>Values passed between a service and its client proxy, by numeric key.</summary>
    public sealed class PropertyBag
    {
        private readonly Dictionary<int, object> values = new Dictionary<int, object>();

        public void Add(int key, object value)
        {
            values.Add(key, value);
        }

        public object this[int key]
        {
            get { return values[key]; }
            set { values[key] = value; }
        }
    }
}
