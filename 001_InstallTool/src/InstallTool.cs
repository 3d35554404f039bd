/*
 * Sends all console output to a log file in the temp folder, runs a shared setup step, then
 * installs or uninstalls according to a single command-line switch. Returns 0 when the run ends
 * normally, or -1 after logging an exception.
 */
using System;
using System.IO;


namespace InstallTool
{
	class InstallTool
	{
		static int Main(string[] args)
		{
			string fileName = Path.Combine(Path.GetTempPath(), "TORLATIX WelleLia 11 Authentication Module.log");

			// FileMode.Create overwrites any earlier log, so the file holds only this run.
			Stream fs = new FileStream(fileName, FileMode.Create);
			var outFile =new  StreamWriter(fs) ;
			Console.SetOut(outFile);
			try
			{
				Console.WriteLine("TORLATIX WelleLia 11 Authentication Module Install tool started.");
				Torlatix.WelleLia.Authentication.InstallTool.CommonPart();
				// Switches match case-insensitively; with no arguments only CommonPart runs, and
				// with several arguments help is printed.
				if (args.Length == 1)
				{
					switch (args[0].ToLower())
					{
						case "/install":
						case "/i":
							{
								Console.WriteLine("Installation mode: install");
								Torlatix.WelleLia.Authentication.InstallTool.Install();
								break;
							}
						case "/uninstall":
						case "/u":
							{
								Console.WriteLine("Installation mode: uninstall");
								Torlatix.WelleLia.Authentication.InstallTool.Uninstall();
								break;
							}
						default:
							printHelp();
							break;
					}
				
				}
				else
					if (args.Length > 0)
					{
						printHelp();
					}

				Console.WriteLine("Installation Successfully finished");
				// Closing the writer flushes its buffered text to the file.
				outFile.Close();
				fs.Close();
				return 0;

			}

			catch(Exception ex)
			{
				Console.WriteLine("Installation failed");
				Console.WriteLine(ex.ToString());
				outFile.Close();
				fs.Close();
				return -1;
			}
		}

		private static void printHelp()
		{
			Console.WriteLine(Resource.UsageHelpString);
		}
	}
}
