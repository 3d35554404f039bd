/*
 * Keeps an application log file in the user's isolated storage. Writes are queued to the
 * application dispatcher and appended with a timestamp header. Before each append, the file is
 * deleted if it has grown past MaxLogFileSizeInBytes, so the log restarts rather than being
 * trimmed. The enabled flag lives in memory, and setting it is mirrored by the presence of a
 * settings file. Every storage failure is caught and silently ignored.
 */
using System;
using System.IO;
using System.IO.IsolatedStorage;

 namespace Torlatix.WelleLia.WebStations.Verification
{
  public static class ApplicationLogger
  {
    /// <summary>
    /// Starts enabled; only the IsLoggingEnabled setter changes it.
    /// </summary>
    private static bool _isLoggingEnabled = true;

    public const string LogFileName = "Log.txt";
    public const string LogSettingsFileName = "LogSettings.txt";
    /// <summary>
    /// 128 * 1024 = 131072 bytes. The size check runs before an entry is appended, so the file can
    /// exceed this by one entry.
    /// </summary>
    public const int MaxLogFileSizeInBytes = 128 * 1024;

    public static bool IsLoggingEnabled
    {
      get
      {
        return _isLoggingEnabled;
      }
      set
      {
        // The setter stores the value passed and persists it to the settings file.
        _isLoggingEnabled = value;
        saveLogSettings();
      }
    }

    /// <summary>
    /// True when no log file exists or the store cannot be opened; a file that exists with zero
    /// length counts as not empty.
    /// </summary>
    public static bool LogIsEmpty
    {
      get
      {
        try
        {
          using ( var storage = IsolatedStorageFile.GetUserStoreForApplication() )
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

    public static void WriteMessageToLog( string message )
    {
      if ( !_isLoggingEnabled )
        return;

      // The flag is checked at call time, but the write runs later on the dispatcher, in the order
      // the messages were queued.
      App.Dispatcher.BeginInvoke( () => writeStringToLog( message ) );
    }

    public static void WriteExceptionToLog( Exception error )
    {
      WriteMessageToLog( CreateFullExceptionInformation( error ) );
    }

    public static string CreateFullExceptionInformation( Exception error )
    {
      string result = String.Empty;
      // Walks the InnerException chain from outermost to innermost, appending the type, message
      // and stack trace of each; a null error yields an empty string.
      while ( error != null )
      {
        result += "Type: " + error.GetType().FullName + Environment.NewLine;
        result += "Message: " + error.Message + Environment.NewLine;
        result += "Stack trace: " + Environment.NewLine + error.StackTrace;
        error = error.InnerException;
      }
      return result;
    }

    public static void SaveLogToFile( Stream fileStream )
    {
      try
      {
        using ( var storage = IsolatedStorageFile.GetUserStoreForApplication() )
        {
          if ( !storage.FileExists( LogFileName ) )
            return;

          // Disposing the StreamWriter also disposes the caller's fileStream; when there is no
          // log, the stream is left untouched.
          using ( var writer = new StreamWriter( fileStream ) )
          {
            using ( var file = storage.OpenFile( LogFileName, FileMode.Open, FileAccess.Read, FileShare.Read ) )
            {
              using ( var stream = new StreamReader( (Stream)file ) )
              {
                string line = stream.ReadLine();
                while ( line != null )
                {
                  writer.WriteLine( line );
                  line = stream.ReadLine();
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
          if ( storage.FileExists( LogFileName ) )
            storage.DeleteFile( LogFileName );
        }
      }
      catch
      {
      }
    }

    private static void saveLogSettings()
    {
      try
      {
        using ( var storage = IsolatedStorageFile.GetUserStoreForApplication() )
        {
          var isLogDisabled = storage.FileExists( LogSettingsFileName );
          // The settings file is created when logging is enabled and deleted when it is disabled;
          // nothing happens when its presence already matches.
          if ( _isLoggingEnabled && !isLogDisabled )
          {
            storage.CreateFile( LogSettingsFileName );
          }
          else if ( !_isLoggingEnabled )
          {
            if ( isLogDisabled )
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
        using ( var storage = IsolatedStorageFile.GetUserStoreForApplication() )
        {
          // Example: a 140000-byte log is deleted here, and FileMode.Append then creates a new
          // file holding only this entry.
          deleteTooLargeLogFile( storage );
          using ( var file = storage.OpenFile( LogFileName, FileMode.Append, FileAccess.Write, FileShare.Read ) )
          {
            using ( var stream = new StreamWriter( file ) )
            {
              stream.Write( Environment.NewLine );
              stream.Write( Environment.NewLine );
              stream.Write( "Time: " + DateTime.Now.ToString( "dd.MM.yyyy HH:mm:ss" ) + Environment.NewLine );
              stream.Write( message + Environment.NewLine );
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

      bool fileIsTooLarge;
      using ( var file = storage.OpenFile( LogFileName, FileMode.Open, FileAccess.Read, FileShare.Read ) )
      {
        fileIsTooLarge = file.Length > MaxLogFileSizeInBytes;
      }
      if ( fileIsTooLarge )
        storage.DeleteFile( LogFileName );
    }
  }
}
