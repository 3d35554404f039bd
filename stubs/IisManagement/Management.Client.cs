// Stand-in for the client side of the IIS Manager's extensibility API (Microsoft.Web.Management.Client,
// .Client.Extensions and .Client.Win32), which is not to be had here: the module, task-list,
// authentication-feature and proxy types a plug-in's client part uses. A proxy's calls reach the
// provider's service class in the same process by reflection, as the manager's connection would
// carry them to the server. There is no window: WaitCursor does nothing.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using Microsoft.Web.Administration;
using Microsoft.Web.Management.Server;

namespace Microsoft.Web.Management.Client
{
    public sealed class ModuleInfo
    {
        internal ModuleInfo(ModuleProvider provider, ModuleDefinition definition)
        {
            Provider = provider;
            Name = definition.Name;
            ClientModuleTypeName = definition.ClientModuleTypeName;
        }

        internal ModuleProvider Provider { get; private set; }

        public string Name { get; private set; }

        public string ClientModuleTypeName { get; private set; }
    }

    public abstract class Module
    {
        internal IServiceProvider ServiceProvider;

        public ModuleInfo ModuleInfo { get; private set; }

        protected virtual void Initialize(IServiceProvider serviceProvider, ModuleInfo moduleInfo)
        {
            ServiceProvider = serviceProvider;
            ModuleInfo = moduleInfo;
        }

        internal void InitializeModule(IServiceProvider serviceProvider, ModuleInfo moduleInfo)
        {
            Initialize(serviceProvider, moduleInfo);
        }
    }

    public interface IExtensibilityManager
    {
        void RegisterExtension(Type extensibilityType, object extension);

        ICollection GetExtensions(Type extensibilityType);
    }

    public abstract class ModuleServiceProxy
    {
        internal ModuleService Service;

        protected object Invoke(string methodName, params object[] parameters)
        {
            foreach (MethodInfo m in Service.GetType().GetMethods(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic))
            {
                if (m.Name != methodName || m.GetCustomAttributes(typeof(ModuleServiceMethodAttribute), true).Length == 0) continue;
                if (m.GetParameters().Length != parameters.Length) continue;
                try
                {
                    return m.Invoke(Service, parameters);
                }
                catch (TargetInvocationException e)
                {
                    throw e.InnerException;
                }
            }
            throw new MissingMethodException(Service.GetType().FullName, methodName);
        }
    }

    /// <summary>The manager's link to the server at one configuration path.</summary>
    public sealed class Connection
    {
        private readonly ServerManager serverManager = new ServerManager();

        internal Connection(string configurationPath)
        {
            ConfigurationPath = configurationPath;
        }

        public string ConfigurationPath { get; private set; }

        public object CreateProxy(Module module, Type proxyType)
        {
            var service = (ModuleService)Activator.CreateInstance(module.ModuleInfo.Provider.ServiceType, true);
            service.ManagementUnit = new ManagementUnit(serverManager, ConfigurationPath);
            var proxy = (ModuleServiceProxy)Activator.CreateInstance(proxyType, true);
            proxy.Service = service;
            return proxy;
        }
    }

    public abstract class TaskList
    {
        public abstract ICollection GetTaskItems();
    }

    public abstract class TaskItem
    {
        protected TaskItem(string text, string category)
        {
            Text = text;
            Category = category;
            Enabled = true;
        }

        public string Text { get; private set; }

        public string Category { get; private set; }

        public bool Enabled { get; set; }
    }

    /// <summary>A task that calls the named method of its task list when chosen.</summary>
    public class MethodTaskItem : TaskItem
    {
        public MethodTaskItem(string methodName, string text, string category) : base(text, category)
        {
            MethodName = methodName;
        }

        public string MethodName { get; private set; }
    }

    public enum MessageTaskItemType
    {
        Information
    }

    public class MessageTaskItem : TaskItem
    {
        public MessageTaskItem(MessageTaskItemType messageType, string text, string category) : base(text, category)
        {
            MessageType = messageType;
        }

        public MessageTaskItemType MessageType { get; private set; }
    }
}

namespace Microsoft.Web.Management.Client.Extensions
{
    public enum AuthenticationType
    {
        Other
    }

    /// <summary>An entry of the Authentication feature's list, added by a module as an extension.</summary>
    public abstract class AuthenticationFeature
    {
        protected AuthenticationFeature(Module module)
        {
            Module = module;
        }

        protected Module Module { get; private set; }

        public abstract AuthenticationType AuthenticationType { get; }

        public abstract string Name { get; }

        public bool IsEnabled { get; private set; }

        /// <summary>Raised after the feature saved its settings; the Authentication page refreshes its list.</summary>
        public event EventHandler AuthenticationSettingsSaved;

        public abstract void Load();

        public virtual TaskList GetTaskList()
        {
            return null;
        }

        protected void SetEnabled(bool enabled)
        {
            IsEnabled = enabled;
        }

        protected object GetService(Type serviceType)
        {
            return Module.ServiceProvider.GetService(serviceType);
        }

        protected void OnAuthenticationSettingsSaved()
        {
            EventHandler handler = AuthenticationSettingsSaved;
            if (handler != null) handler(this, EventArgs.Empty);
        }
    }
}

namespace Microsoft.Web.Management.Client.Win32
{
    public sealed class WaitCursor : IDisposable
    {
        public void Dispose()
        {
        }
    }
}
