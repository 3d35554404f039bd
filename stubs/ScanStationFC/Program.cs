// Stand-in for ScanStationFC.exe, the desktop scanning-station program that the ClickOnce launcher
// (007) starts; the program itself is not to be had. It does the one part the launcher feeds: it
// reads ClickOnceLauncher.ini from the current folder and prints the server it names.
using System;
using System.IO;

namespace ScanStationFC
{
    internal static class Program
    {
        private static int Main()
        {
            const string iniFile = "ClickOnceLauncher.ini";
            if (!File.Exists(iniFile))
            {
                Console.WriteLine("ScanStationFC: no " + iniFile + ", no server configured");
                return 1;
            }
            string[] lines = File.ReadAllLines(iniFile);
            string server = lines.Length > 0 ? lines[0].Trim() : "";
            Console.WriteLine(server.Length > 0
                ? "ScanStationFC: server " + server
                : "ScanStationFC: " + iniFile + " names no server");
            return server.Length > 0 ? 0 : 1;
        }
    }
}
