/*
 * Client-side half of the feature in IIS Manager. Initialize registers CustomAuthenticationFeature
 * as an extension of the built-in authentication page. The feature loads its state through
 * CustomAuthenticationModuleProxy, which calls the server service by method name. The task list
 * turns that state into one enable or disable action, and choosing it goes through the feature's
 * ToggleEnabled to the server before the local state is updated.
 */
using System;
using Microsoft.Web.Management.Client;
using Microsoft.Web.Management.Client.Extensions;
using Microsoft.Web.Management.Server;
using System.Collections.Generic;
using Microsoft.Web.Management.Client.Win32;
using System.Collections;


namespace Torlatix.WelleLia.Authentication.Net20.Management
{
    public class ManagementModule : Module
    {

        protected override void Initialize(IServiceProvider serviceProvider, ModuleInfo moduleInfo)
		{
            base.Initialize (serviceProvider, moduleInfo);
            // If the extensibility manager is not available, the module initializes without adding
            // the feature.
            IExtensibilityManager ext = (IExtensibilityManager)serviceProvider.GetService(typeof(IExtensibilityManager));
            if (ext != null)
            {
                ext.RegisterExtension (typeof(AuthenticationFeature), new CustomAuthenticationFeature(this));
            }
        }
    }

    public class CustomAuthenticationModuleProxy : ModuleServiceProxy
	{
        public Dictionary<string, string> GetEnabled()
        {
            // The server returns enabled at key 1 and locked at key 2, and each is turned into its
            // string form, such as "True", which Load later reads back with Boolean.Parse.
            PropertyBag raw = (PropertyBag)base.Invoke("GetEnabled");
            Dictionary<string, string> ret = new Dictionary<string, string>();
            ret.Add("enabled", raw[1].ToString());
            ret.Add("isLocked", raw[2].ToString());
            return ret;
        }

        public void SetEnabled(bool enabled)
        {
            base.Invoke("SetEnabled", new object[] { enabled });
        }
    }

    internal class CustomAuthenticationFeature : AuthenticationFeature
	{
        /// <summary>
        /// Stays false until Load reads the server's locked state.
        /// </summary>
        private bool isLocked;
        private TaskList taskList;
        private CustomAuthenticationModuleProxy serviceProxy;

        public CustomAuthenticationFeature(Module module)
          : base(module)
        {
        }

        public override AuthenticationType AuthenticationType
        {
            get
            {
                return AuthenticationType.Other;
            }
        }

        public bool IsLocked
        {
            get
            {
                return this.isLocked;
            }
        }

        /// <summary>
        /// Created once and cached, while its items are rebuilt from the current state on each
        /// GetTaskItems call.
        /// </summary>
        public override TaskList GetTaskList()
        {
            if (this.taskList == null)
            {
                this.taskList = new CustomAuthenticationTaskList(this);
            }
            return this.taskList;
        }

        public override string Name
        {
            get { return Resource.AuthenticationModuleFriendlyName; }
        }

        public override void Load()
        {
            using (new WaitCursor())
            {
                Dictionary<string, string> pb = this.ServiceProxy.GetEnabled();
                base.SetEnabled(Boolean.Parse(pb["enabled"]));
                this.isLocked = Boolean.Parse(pb["isLocked"]);
            }
        }

        private CustomAuthenticationModuleProxy ServiceProxy
		{
            get
			{
                if (this.serviceProxy == null)
				{
                    // The proxy is created on first use from the connection service and reused for
                    // later calls.
                    Connection connection = (Connection)base.GetService(typeof(Connection));
                    this.serviceProxy = (CustomAuthenticationModuleProxy)connection.CreateProxy(base.Module, typeof(CustomAuthenticationModuleProxy));
                }
                return this.serviceProxy;
            }
        }

        internal void ToggleEnabled()
        {
            // The new state is the opposite of the current one. The server is updated first, and
            // the local flag changes only after that call returns, so a call that throws leaves
            // the local state unchanged.
            bool enableAuthentication = !this.IsEnabled;
            using (new WaitCursor())
            {
                this.ServiceProxy.SetEnabled(enableAuthentication);
                base.SetEnabled(enableAuthentication);
            }
            base.OnAuthenticationSettingsSaved();
        }
    }

    internal class CustomAuthenticationTaskList : TaskList
	{
        private CustomAuthenticationFeature owner;

        public CustomAuthenticationTaskList(CustomAuthenticationFeature _owner)
        {
            owner = _owner;
        }
        public override ICollection GetTaskItems()
        {
            MethodTaskItem toggleTask;
            List<TaskItem> items = new List<TaskItem>();

            if (owner.IsEnabled)
            {
                // The label shows the action to take, Disable when enabled and Enable when
                // disabled, and "ToggleEnabled" names the method on this task list that runs when
                // the item is chosen.
                toggleTask = new MethodTaskItem("ToggleEnabled", Resource.DisableActionName, "Tasks");
            }
            else
            {
                toggleTask = new MethodTaskItem("ToggleEnabled", Resource.EnableActionName, "Tasks");
            }
            // A locked section leaves the toggle disabled, and an information message is added
            // below it.
            toggleTask.Enabled = !owner.IsLocked;

            items.Add(toggleTask);

            if (owner.IsLocked)
            {
                items.Add(new MessageTaskItem(MessageTaskItemType.Information, Resource.FeatureIsLockedInfoMessage, "Info"));
            }

            return items;
        }

        public void ToggleEnabled()
        {
            owner.ToggleEnabled();
        }
    }
}
