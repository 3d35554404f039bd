// Stand-in for ClickOnce's System.Deployment.Application.ApplicationDeployment, which Mono lacks.
// The deployment state comes from this machine instead of a ClickOnce install:
// - the update location is the environment variable CLICKONCE_UPDATE_LOCATION, else the appSetting
//   "ClickOnce.UpdateLocation" of the program's .config; with neither the program counts as not
//   network-deployed;
// - the first run is detected with a marker file, ClickOnceFirstRun.done, in the program's folder,
//   written the first time a process asks; deleting it starts a "new version" again.
using System.Configuration;
using System.IO;

namespace System.Deployment.Application
{
    public sealed class ApplicationDeployment
    {
        private const string UpdateLocationVariable = "CLICKONCE_UPDATE_LOCATION";
        private const string UpdateLocationSetting = "ClickOnce.UpdateLocation";
        private const string FirstRunMarker = "ClickOnceFirstRun.done";

        private static ApplicationDeployment current;
        private readonly Uri updateLocation;
        private bool? isFirstRun;

        private ApplicationDeployment(Uri updateLocation)
        {
            this.updateLocation = updateLocation;
        }

        public static bool IsNetworkDeployed
        {
            get { return ConfiguredLocation() != null; }
        }

        public static ApplicationDeployment CurrentDeployment
        {
            get
            {
                if (current == null)
                {
                    string location = ConfiguredLocation();
                    if (location == null)
                    {
                        throw new InvalidDeploymentException("Application identity is not set.");
                    }
                    current = new ApplicationDeployment(new Uri(location));
                }
                return current;
            }
        }

        public Uri UpdateLocation
        {
            get { return updateLocation; }
        }

        public bool IsFirstRun
        {
            get
            {
                if (isFirstRun == null)
                {
                    string marker = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FirstRunMarker);
                    isFirstRun = !File.Exists(marker);
                    if (isFirstRun.Value)
                    {
                        File.WriteAllText(marker, updateLocation.ToString());
                    }
                }
                return isFirstRun.Value;
            }
        }

        private static string ConfiguredLocation()
        {
            string location = Environment.GetEnvironmentVariable(UpdateLocationVariable);
            if (string.IsNullOrEmpty(location))
            {
                location = ConfigurationManager.AppSettings[UpdateLocationSetting];
            }
            return string.IsNullOrEmpty(location) ? null : location;
        }
    }

    public class InvalidDeploymentException : SystemException
    {
        public InvalidDeploymentException(string message) : base(message)
        {
        }
    }
}
