/*
 * Keeps a plain-text log in the application's isolated storage, plus a separate marker file whose
 * presence records the logging switch. Callers queue plain messages or whole exception chains
 * through WriteMessageToLog, which hands the file work to App.Dispatcher. Each write first drops a
 * log that has grown past MaxLogFileSizeInBytes and then appends a timestamped entry.
 * SaveLogToFile copies the log into a caller's stream and ClearLog deletes it. Each storage call
 * opens its own store, and the public members catch storage failures instead of passing them on.
 */
using System;
using System.IO.IsolatedStorage;
using System.IO;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public static class ApplicationLogger
	{
		public const string LogFileName = "Log.txt";
		public const string LogSettingsFileName = "LogSettings.txt";
		/// <summary>
		/// Checked before each append: a log longer than 131072 bytes is deleted and the new entry
		/// starts a fresh file, so the file stays near this size plus one entry.
		/// </summary>
		public const int MaxLogFileSizeInBytes = 131072; //128 KB

		static ApplicationLogger()
		{
            _isLoggingEnabled = true;
			loadLogSettings();
		}

        /// <summary>
        /// Backing flag; a change made through IsLoggingEnabled is persisted as the presence or
        /// absence of LogSettingsFileName.
        /// </summary>
        private static bool _isLoggingEnabled;

        public static bool IsLoggingEnabled
        {
            get { return _isLoggingEnabled; }
            set { _isLoggingEnabled = value; saveLogSettings(); }
        }

		public static bool LogIsEmpty
		{
			get
			{
				try
				{
					using ( var storage = IsolatedStorageFile.GetUserStoreForApplication() )
					{
						// True when the log file is missing or the store cannot be opened; an
						// existing zero-length file counts as not empty.
						return !storage.FileExists( LogFileName );
					}
				}
				catch
				{
					return true;
				}
			}
		}

		public static void WriteMessageToLog( string message )
		{
			if( !_isLoggingEnabled )
				return;

			// BeginInvoke queues the write and returns at once, so the enabled check applies when
			// the message is queued and the file is written later on the dispatcher's thread.
			App.Dispatcher.BeginInvoke( () => writeStringToLog( message ) );
		}

		public static void WriteExceptionToLog( Exception error )
		{
		    WriteMessageToLog( CreateFullExceptionInformation( error ) );
		}

        public static string CreateFullExceptionInformation( Exception error )
        {
            string exceptionInformation = string.Empty;
            // Walks the InnerException chain from the outermost error inward, adding type, message
            // and stack trace for each; a null error gives an empty string.
            while( error != null )
            {
                exceptionInformation += "Type: " + error.GetType().FullName + Environment.NewLine;
                exceptionInformation += "Message: " + error.Message + Environment.NewLine;
                exceptionInformation += "Stack trace: " + Environment.NewLine + error.StackTrace;
                error = error.InnerException;
            }
            return exceptionInformation;
        }
		

		public static void SaveLogToFile( Stream fileStream )
		{
			try
			{
				using ( var storage = IsolatedStorageFile.GetUserStoreForApplication() )
				{
					if( !storage.FileExists( LogFileName ) )
						return;

					// Disposing this writer also closes the caller's fileStream, so the stream
					// cannot be reused after this call; nothing is written when no log exists.
					using ( var streamWriter = new StreamWriter( fileStream ) )
					{                        
					    using( var isolatedStream = storage.OpenFile( LogFileName, FileMode.Open, FileAccess.Read, FileShare.Read ) )
					    {
							using ( var logFileReader = new StreamReader( isolatedStream ) )
							{
								// Copies line by line, so line endings in the output become the
								// writer's own newline.
								var line = logFileReader.ReadLine();
								while( line != null )
								{
									streamWriter.WriteLine( line );
									line = logFileReader.ReadLine();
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

		public static void ClearLog()
		{
			try
			{
				using ( var storage = IsolatedStorageFile.GetUserStoreForApplication() )
				{
					if( storage.FileExists( LogFileName ) )
					{
						storage.DeleteFile( LogFileName );
					}
				}
			}
			catch
			{
			}
		}

		private static void loadLogSettings()
		{
			try
			{
				using ( var storage = IsolatedStorageFile.GetUserStoreForApplication() )
				{
				    _isLoggingEnabled = storage.FileExists( LogSettingsFileName );
				}
			}
			catch
			{
				_isLoggingEnabled = false;
			}
            _isLoggingEnabled = true;
		}

		private static void saveLogSettings()
		{
			try
			{
				using ( var storage = IsolatedStorageFile.GetUserStoreForApplication() )
				{
					// The marker file carries no content; its presence alone means logging is on,
					// and it is created or deleted only when its presence differs from the flag.
					bool isFileExists = storage.FileExists( LogSettingsFileName );

					if( _isLoggingEnabled && !isFileExists )
					{
						storage.CreateFile( LogSettingsFileName );
					}
					else if( !_isLoggingEnabled )
					{
						if( isFileExists )
						{
							storage.DeleteFile( LogSettingsFileName );
						}
					}
				}
			}
			catch
			{
			}
		}

		private static void writeStringToLog( string message )
		{
			try
			{
				using ( IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication() )
				{
					// Runs before the append so an oversized log is removed and the entry below
					// becomes the first one in a new file.
					deleteTooLargeLogFile( storage );

					// FileMode.Append creates the file when it is missing and writes at its end.
					using ( var isolatedStream = storage.OpenFile( LogFileName, FileMode.Append, FileAccess.Write, FileShare.Read ) )
					{
						using ( var isolatedFile = new StreamWriter( isolatedStream ) )
						{
							// Two blank lines separate entries, followed by the local time and
							// then the message.
							isolatedFile.Write( Environment.NewLine );
							isolatedFile.Write( Environment.NewLine );
							isolatedFile.Write("Time: " + DateTime.Now.ToString("dd.MM.yyyy HH:mm:ss") + Environment.NewLine);
							isolatedFile.Write( message + Environment.NewLine );
						}
					}
				}
			}
			catch
			{
			}
		}

		private static void deleteTooLargeLogFile( IsolatedStorageFile storage )
		{
			if ( !storage.FileExists( LogFileName ) )
				return;

			bool deleteFile;
			using ( var isolatedStream = storage.OpenFile( LogFileName, FileMode.Open, FileAccess.Read, FileShare.Read ) )
			{
				// Example: a 131073-byte log is deleted, a 131072-byte one is kept.
				deleteFile = ( isolatedStream.Length > MaxLogFileSizeInBytes );
			}
			if( deleteFile )
			{
				storage.DeleteFile( LogFileName );
			}
		}
	}
}
