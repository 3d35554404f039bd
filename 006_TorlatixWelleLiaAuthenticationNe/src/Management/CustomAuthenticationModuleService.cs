/*
 * Runs on the management server and exposes the section's enabled flag to the client proxy:
 * GetEnabled reports the enabled and locked states, and SetEnabled writes the flag and commits it
 * through the management unit. The section object is fetched on first use and cached for later
 * calls.
 */
using Microsoft.Web.Management.Server;

namespace Torlatix.WelleLia.Authentication.Net20.Management
{
    internal class CustomAuthenticationModuleService : ConfigurationAuthenticationModuleService
	{
        private CustomAuthenticationSection _config;

        /// <summary>
        /// Loaded lazily from the management unit's configuration and then reused, so SetEnabled
        /// changes the same object that Update commits.
        /// </summary>
        private CustomAuthenticationSection Configuration
        {
            get
            {
                if (_config == null)
                {
                    ManagementConfiguration config = ManagementUnit.Configuration;
                    _config = (CustomAuthenticationSection)config.GetSection(CustomAuthenticationSection.SectionName, typeof(CustomAuthenticationSection));
                }
                return _config;
            }
        }

        [ModuleServiceMethod(PassThrough = true)]
        public PropertyBag GetConfiguration()
        {
            PropertyBag pb = new PropertyBag();
            return pb;
        }

        [ModuleServiceMethod(PassThrough = true)]
        public void SetConfiguration(PropertyBag bag)
        {
            ManagementUnit.Update();
        }
        protected override string EnabledPropertyName
        {
            get { return "enabled"; }
        }

        protected override string SectionName
        {
            get { return CustomAuthenticationSection.SectionName; }
        }

        [ModuleServiceMethod(PassThrough = true)]
        public PropertyBag GetEnabled()
        {
            PropertyBag pb = new PropertyBag();
            // Keys 1 and 2 are positional, and CustomAuthenticationModuleProxy.GetEnabled reads
            // these same keys, so both sides must change together.
            pb.Add(1, this.Configuration.IsEnabled);
            pb.Add(2, this.Configuration.IsLocked);
            return pb;
        }

        [ModuleServiceMethod(PassThrough = true)]
        public void SetEnabled(bool enabled)
        {
            this.Configuration.IsEnabled = enabled;
            this.ManagementUnit.Update();
        }
    }
}
