/*
 * Typed wrapper over the custom authentication configuration section, whose path is the
 * authentication node plus a resource name, and whose enabled attribute is exposed as a bool.
 */
using Microsoft.Web.Management.Server;
using Microsoft.Web.Administration;

namespace Torlatix.WelleLia.Authentication.Net20.Management
{
    public class CustomAuthenticationSection : ConfigurationSection
	{
        public static string SectionName
        {
            get { return "system.webServer/security/authentication/" + Resource.AuthenticationConfigSectionName; }
        }

        public bool IsEnabled
        {
            get
            {
                return (bool)base["enabled"];
            }
            set
            {
                base["enabled"] = value;
            }
        }
    }
}
