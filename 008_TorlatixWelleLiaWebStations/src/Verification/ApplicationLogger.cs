/*
 * Keeps a text log in the application's isolated storage, along with an on/off switch stored in
 * the same place. The switch is persisted as the mere presence of a settings file. It is read once
 * when the class is first used and rewritten whenever IsLoggingEnabled is set. Messages are not
 * written at once: each is queued through App.Dispatcher and then appended with a timestamp.
 * Before each append, a log that has grown past the size limit is deleted. Every storage operation
 * swallows its exceptions, so logging, clearing and exporting fail silently.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.IsolatedStorage;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public static class ApplicationLogger
    {
        public const string LogFileName = "Log.txt";
        public const string LogSettingsFileName = "LogSettings.txt";
        /// <summary>
        /// 256 * 512 = 131072 bytes. A log longer than this is deleted before the next entry is
        /// written, so the log starts over instead of being trimmed.
        /// </summary>
        public const int MaxLogFileSizeInBytes = 256 * 512;

        /// <summary>
        /// The static constructor runs after this initializer and overwrites the value from
        /// storage. In effect, the default applies only until loadLogSettings finishes.
        /// </summary>
        private static bool _isLoggingEnabled = true;
        public static bool IsLoggingEnabled
        {
            get { return _isLoggingEnabled; }
            set
            {
                _isLoggingEnabled = value;
                // Every assignment, even one that does not change the value, syncs the settings
                // file with the new state.
                saveLogSettings();
            }
        }

        /// <summary>
        /// Means that no log file exists, not that the file has no bytes. It also reports true when
        /// isolated storage cannot be opened.
        /// </summary>
        public static bool LogIsEmpty
        {
            get
            {
                try
                {
                    using( IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication() )
                    {
                        return !storage.FileExists( LogFileName );
                    }
                }
                catch
                {
                    return true;
                }
            }
        }

        static ApplicationLogger()
        {
            loadLogSettings();
        }

        public static void WriteMessageToLog( string message )
        {
            // The switch is checked when the message is queued. A message queued before logging is
            // turned off is still written.
            if( !_isLoggingEnabled )
                return;
            // We don't dispatch exceptions to the routed handler because we don't want to handle both this exceptions and the exceptions from the routed handler.
            App.Dispatcher.BeginInvoke( () => writeStringToLog( message ) );
        }

        public static void WriteExceptionToLog( Exception error )
        {
            WriteMessageToLog( CreateFullExceptionInformation( error ) );
        }

        public static string CreateFullExceptionInformation( Exception error )
        {
            string information = string.Empty;
            // Walks the InnerException chain from the outermost exception inward and appends the
            // type, message and stack trace of each. An exception with two inner levels yields
            // three blocks.
            while( error != null )
            {
                information += "Type: " + error.GetType().FullName + Environment.NewLine;
                information += "Message: " + error.Message + Environment.NewLine;
                information += "Stack trace: " + Environment.NewLine + error.StackTrace;
                error = error.InnerException;
            }
            return information;
        }

        public static void SaveLogToFile( Stream fileStream )
        {
            try
            {
                using( IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication() )
                {
                    if( !storage.FileExists( LogFileName ) )
                        return;

                    // Disposing the StreamWriter also closes the caller's fileStream, so the
                    // stream cannot be used after this returns. If there is no log, the stream is
                    // left untouched.
                    using( StreamWriter writer = new StreamWriter( fileStream ) )
                    {
                        using( IsolatedStorageFileStream logFile = storage.OpenFile( LogFileName, FileMode.Open, FileAccess.Read, FileShare.Read ) )
                        {
                            using( StreamReader reader = new StreamReader( logFile ) )
                            {
                                // The log is copied line by line, so the line breaks in the output
                                // come from writer.WriteLine rather than from the stored file.
                                string line = reader.ReadLine();
                                while( line != null )
                                {
                                    writer.WriteLine( line );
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

        public static void ClearLog()
        {
            try
            {
                using( IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication() )
                {
                    if( storage.FileExists( LogFileName ) )
                        storage.DeleteFile( LogFileName );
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
                using( IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication() )
                {
                    // Logging is enabled exactly when the settings file exists. Any failure to
                    // check leaves logging disabled.
                    _isLoggingEnabled = storage.FileExists( LogSettingsFileName );
                }
            }
            catch
            {
                _isLoggingEnabled = false;
            }
        }

        private static void saveLogSettings()
        {
            try
            {
                using( IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication() )
                {
                    bool logSettingsFileExists = storage.FileExists( LogSettingsFileName );
                    // Only the file's existence matters, so an empty file is created to enable
                    // logging and the file is deleted to disable it. Nothing is done when the file
                    // already matches.
                    if( _isLoggingEnabled && !logSettingsFileExists )
                        storage.CreateFile( LogSettingsFileName );
                    else if( !_isLoggingEnabled )
                    {
                        if( logSettingsFileExists )
                            storage.DeleteFile( LogSettingsFileName );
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
                using( IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication() )
                {
                    // The size check comes before the append, so the entry being written always
                    // lands in a file at or below the limit plus that entry.
                    deleteTooLargeLogFile( storage );
                    // FileMode.Append creates the log when it is missing, including right after
                    // deleteTooLargeLogFile has removed it.
                    using( IsolatedStorageFileStream logFile = storage.OpenFile( LogFileName, FileMode.Append, FileAccess.Write, FileShare.Read ) )
                    {
                        using( StreamWriter writer = new StreamWriter( logFile ) )
                        {
                            // Each entry is set apart by a blank line and begins with a day-first
                            // local timestamp, then the message text.
                            writer.Write( Environment.NewLine );
                            writer.Write( Environment.NewLine );
                            writer.Write( "Time: " + DateTime.Now.ToString( "dd.MM.yyyy HH:mm:ss" ) + Environment.NewLine );
                            writer.Write( message + Environment.NewLine );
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
            if( !storage.FileExists( LogFileName ) )
                return;

            bool fileIsTooLarge;
            // The file is opened only to read its Length and is closed again before the delete.
            using( IsolatedStorageFileStream logFile = storage.OpenFile( LogFileName, FileMode.Open, FileAccess.Read, FileShare.Read ) )
            {
                fileIsTooLarge = logFile.Length > MaxLogFileSizeInBytes;
            }

            if( fileIsTooLarge )
                storage.DeleteFile( LogFileName );
        }
    }
}
