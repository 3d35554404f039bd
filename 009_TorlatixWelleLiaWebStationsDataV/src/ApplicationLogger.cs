using System;
using System.IO;
using System.IO.IsolatedStorage;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	// Provides methods for tracing execution of the application.
	public static class ApplicationLogger
	{

		#region Constants
		
		//The name of the log file.
		public const string LogFileName = "Log.txt";

		//The name of the file containing the information about log settings.
		public const string LogSettingsFileName = "LogSettings.txt";

		// Indicates the maximum size of the log file in bytes.
		public const int MaxLogFileSizeInBytes = 131072;
		
		#endregion

		#region Fields

		// Indicates if logging is currently enabled.
		private static bool _isLoggingEnabled = true;
		
		#endregion

		#region Constructors

		/// <summary>
		/// Runs once, before the first member access, so the setting is loaded before any message
		/// is written.
		/// </summary>
		static ApplicationLogger()
		{
			loadLogSettings();
		}

		#endregion

		#region Public properties

		// Gets or sets a value that indicates whether to log.
		public static bool IsLoggingEnabled
		{
			get { return _isLoggingEnabled; }
			set
			{
				// Stores the assigned value, then persists the state through
				// saveLogSettings.
				_isLoggingEnabled = value;
				saveLogSettings();
			}
		}

		// Gets a value that indicates whether the application log file contains no data.
		public static bool LogIsEmpty
		{
			get 
			{
				// Any storage failure is reported as an empty log.
				try
				{
					using (IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication())
					{
						return !storage.FileExists(LogFileName);
					}
				}
				catch
				{
					return true;
				}
			}
		}

		#endregion

		#region Public methods

		// Writes the specified message to the application log file.
		public static void WriteMessageToLog(string message)
		{
			if (!_isLoggingEnabled)
			{
				return;
			}

			// Writing is queued on the dispatcher, so the message reaches the file later than this
			// call returns, and only if the write succeeds.
			App.CurrentDispatcher.BeginInvoke(() => writeStringToLog(message));
		}

		// Writes the exception information to the application log file.
		public static void WriteExceptionToLog(Exception error)
		{
			WriteMessageToLog(CreateFullExceptionInformation(error));
		}

		// Creates a full exception information from all inner exceptions.
		public static string CreateFullExceptionInformation(Exception error)
		{
			string result = string.Empty;

			// Walks the InnerException chain from the outermost exception inward; a null error
			// gives an empty string.
			while (error != null)
			{
				result += "Type: " + error.GetType().FullName + Environment.NewLine;
				result += "Message: " + error.Message + Environment.NewLine;
				result += "Stack trace: " + Environment.NewLine + error.StackTrace;

				error = error.InnerException;
			}

			return result;
		}

		// Copies the contents of the application log file to the specified stream.
		public static void SaveLogToFile(Stream fileStream)
		{
			// Every failure is swallowed, and a missing log writes nothing. The writer is disposed
			// here, which also closes the stream the caller passed in.
			try
			{
				using (IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication())
				{
					if (!storage.FileExists(LogFileName))
					{
						return;
					}

					using (StreamWriter writer = new StreamWriter(fileStream))
					{
						using (IsolatedStorageFileStream fileStreamLog = storage.OpenFile(LogFileName, FileMode.Open, FileAccess.Read, FileShare.Read))
						{
							using (StreamReader reader = new StreamReader(fileStreamLog))
							{
								string line = reader.ReadLine();

								while (line != null)
								{
									writer.WriteLine(line);
									line = reader.ReadLine();
								}
							}
						}
					}
				}
			}
			catch
			{
			}
		}

		// Clears the contents of the application log file.
		public static void ClearLog()
		{
			try
			{
				using (IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication())
				{
					if (storage.FileExists(LogFileName))
					{
						storage.DeleteFile(LogFileName);
					}
				}
			}
			catch
			{
			}
		}
		
		#endregion

		#region Private methods

		// Initializes the IsLoggingEnabled property.
		private static void loadLogSettings()
		{
			try
			{
				using (IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication())
				{
					// Logging counts as enabled when the settings file exists; its contents are
					// never read.
					_isLoggingEnabled = storage.FileExists(LogSettingsFileName);
				}
			}
			catch
			{
				_isLoggingEnabled = false;
			}
		}

		// Writes the log settings file.
		private static void saveLogSettings()
		{
			try
			{
				using (IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication())
				{
					bool settingsFileExists = storage.FileExists(LogSettingsFileName);

					if (_isLoggingEnabled && !settingsFileExists)
					{
						storage.CreateFile(LogSettingsFileName);
					}
					else if (!_isLoggingEnabled)
					{
						if (settingsFileExists)
						{
							storage.DeleteFile(LogSettingsFileName);
						}
					}
				}
			}
			catch
			{
			}
		}

		// Writes the specified message to the application log file.
		private static void writeStringToLog(string message)
		{
			try
			{
				using (IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication())
				{
					// Checked before each append, so the file can exceed the limit by at most one
					// message before the next write removes it.
					deleteTooLargeLogFile(storage);

					// Append creates the file when it is missing.
					using (IsolatedStorageFileStream fileStream = storage.OpenFile(LogFileName, FileMode.Append, FileAccess.Write, FileShare.Read))
					{
						using (StreamWriter writer = new StreamWriter(fileStream))
						{
							writer.Write(Environment.NewLine);
							writer.Write(Environment.NewLine);
							writer.Write("Time: " + DateTime.Now.ToString("dd.MM.yyyy HH:mm:ss") + Environment.NewLine);
							writer.Write(message + Environment.NewLine);
						}
					}
				}
			}
			catch
			{
			}
		}

		// Checks whether the log file has reached the max size. Deletes the log file if so.
		private static void deleteTooLargeLogFile(IsolatedStorageFile storage)
		{
			if (!storage.FileExists(LogFileName))
			{
				return;
			}

			bool logFileHasReachedMaxSize = false;

			using (IsolatedStorageFileStream fileStream = storage.OpenFile(LogFileName, FileMode.Open, FileAccess.Read, FileShare.Read))
			{
				logFileHasReachedMaxSize = fileStream.Length > MaxLogFileSizeInBytes;
			}

			if (logFileHasReachedMaxSize)
			{
				storage.DeleteFile(LogFileName);
			}
		}

		#endregion

	}
}
