/*
 * On the first run of a ClickOnce network deployment, writes the update server's scheme and host
 * to ClickOnceLauncher.ini, then starts ScanStationFC.exe whether or not that happened.
 */
using System;
using System.Deployment.Application;
using System.Diagnostics;
using System.IO;

namespace ScanStationFCLaunch
{
    internal class Program
    {
        private static void Main(string[] args)
        {
            if (ApplicationDeployment.IsNetworkDeployed)
            {
                ApplicationDeployment deployment = ApplicationDeployment.CurrentDeployment;

                if (deployment.IsFirstRun)
                {
                    // Stays empty, and an empty line is written, when the update location is
                    // neither HTTP nor HTTPS.
                    string updateServer = "";

                    if (deployment.UpdateLocation.Scheme == Uri.UriSchemeHttp)
                    {
                        updateServer = "http://" + deployment.UpdateLocation.Host;
                    }
                    else if (deployment.UpdateLocation.Scheme == Uri.UriSchemeHttps)
                    {
                        updateServer = "https://" + deployment.UpdateLocation.Host;
                    }

                    // A relative path, so the file goes in the current working directory;
                    // CreateText overwrites any existing file.
                    StreamWriter writer = File.CreateText("ClickOnceLauncher.ini");
                    writer.WriteLine(updateServer);
                    writer.Flush();
                    writer.Close();
                }
            }

            // Runs on every launch, first run or not, and Main returns without waiting for the
            // started process.
            Process.Start("ScanStationFC.exe");
        }
    }
}
