/*
 * Runs the Silverlight client: at startup it reads settings from the host page through the script
 * function gsGetAttribute, decrypts the stored login and password from a cookie, sets the thread
 * culture, and either redirects to Login.aspx or starts the scanning plugin and shows MainPage.
 * The plugin is driven only through browser script functions, and whether it started is kept in
 * the static IsPluginInitialized flag that the license timer and Exit handler check. Mouse and key
 * input update the last-activity time, which page script reads through the registered "activity"
 * object. Static helpers build URLs from the XAP location and token, read cookies, report plugin
 * errors and share one waiting window.
 */
using System;
using System.Linq;
using System.Net;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using System.Windows.Browser;
using System.Resources;


namespace Torlatix.WelleLia.WebStations.GetTask
{
  /// <summary>
  /// Marks an error that has already been shown to the user, so ShowLastScanPluginError rethrows it
  /// without opening a second message box.
  /// </summary>
  public class PluginException : Exception
  {
    public PluginException( string text )
      : base( text )
    {

    }
  };

  public partial class App : Application
  {
    /// <summary>
    /// When this cookie is present it enables client HTTP for a cross-host server, and initPlugin
    /// sends its value as the password with an empty login.
    /// </summary>
    public static readonly string TicketCookieName = "WelleLiaTmpPrn";

    /// <summary>
    /// Both values go to ScanPlugin_Init, and the station number is also appended to the server
    /// string.
    /// </summary>
    private const int frontOfficeRole = 13;
    private const int frontOfficeStation = 11;

    /// <summary>
    /// Set in Application_Startup; the page value "hash" is stored as empty, so GetPageUrl adds no
    /// hash parameter.
    /// </summary>
    private string _userToken;
    private WaitingWindow waitingWindow;

    /// <summary>
    /// Callable from page script once Startup registers this instance as "activity".
    /// </summary>
    [ScriptableMember]
    public void LogOff()
    {
      string loginPage = GetServerUrl() + "Login.aspx";
      HtmlPage.Window.Navigate( new Uri( loginPage ) );
    }

    [ScriptableMember]
    public int GetUserInactivityPeriod()
    {
      // Whole minutes, truncated: 9 min 59 s of idleness returns 9.
      return (int)( DateTime.Now - _lastUserActivity ).TotalMinutes;
    }

    /// <summary>
    /// Starts at construction time, so before any input the period counts from application start.
    /// </summary>
    private DateTime _lastUserActivity = DateTime.Now;
    
    private void mouseClicked( object sender, MouseButtonEventArgs e )
    {
      _lastUserActivity = DateTime.Now;
    }

    private void keyPressed( object sender, KeyEventArgs e )
    {
      _lastUserActivity = DateTime.Now;
    }

        /// <summary>
        /// Splits the document cookie string on spaces and semicolons and returns the value of
        /// cookie name, or of the sub-key subName inside it, with "" when nothing matches. An empty
        /// name returns the whole cookie string. Example: "a=1; WelleLiaTmpSts=Key=xy&amp;Val=z"
        /// with ("WelleLiaTmpSts", "Key") returns "xy".
        /// </summary>
        public static string GetCookieValue( string name, string subName )
    {
      if( string.IsNullOrEmpty( HtmlPage.Document.Cookies ) )
        return "";
      if( string.IsNullOrEmpty( name ) )
        return HtmlPage.Document.Cookies;
      string[] cookies = HtmlPage.Document.Cookies.Split( new char[] { ' ', ';' }, StringSplitOptions.RemoveEmptyEntries );
      foreach( string cookie in cookies )
      {
        // Matching on name plus '=' keeps a name such as "A" from matching the cookie "AB=1".
        if( cookie.StartsWith( name + '=' ) )
        {
          string nameValue = cookie.Substring( name.Length + 1 );
          if( string.IsNullOrEmpty( subName ) )
            return nameValue;
          // If the sub-key is absent, the loop goes on to any later cookie with the same name.
          string[] list = nameValue.Split( new char[] { '&' }, StringSplitOptions.RemoveEmptyEntries );
          foreach( string value in list )
          {
            // Only the prefix is removed, so trailing '=' characters in the value, such as Base64
            // padding, are kept.
            if( value.StartsWith( subName + '=' ) )
              return value.Substring( subName.Length + 1 );
          }
        }
      }
      return "";
    }

    public static string GetServerUrl()
    {
      string source = App.Current.Host.Source.AbsoluteUri;
      int pos = source.LastIndexOf( '/' );
      if( pos <= 0 )
        throw new InvalidOperationException( StringRes.InvalidClientConfiguration );
      return source.Substring( 0, pos + 1 );
    }

    public static string GetPageUrl( string pageName )
    {
      string url = App.GetServerUrl() + pageName;
      // The token goes in as a hash parameter: "Scan.aspx" gives "...Scan.aspx?hash=T", and
      // "Scan.aspx?id=1" gives "...&hash=T".
      if( !string.IsNullOrEmpty( UserToken ) )
      {
        if( pageName.IndexOf( '?' ) >= 0 )
          url += "&hash=" + UserToken;
        else
          url += "?hash=" + UserToken;
      }
      return url;
    }

    public static string GetLastScanPluginError( string exceptionError )
    {
      try
      {
        // Any failure, such as a missing script function or a non-string result, falls back to
        // exceptionError.
        ScriptObject scriptObject = (ScriptObject)HtmlPage.Window;
        var t = scriptObject.Invoke( "ScanPlugin_getLastError" );
        var v = (string)t;

        if( !string.IsNullOrEmpty( v ) )
          return v;
      }
      catch( Exception )
      {
      }

      return exceptionError;
    }

    public static void ShowLastScanPluginError( System.Exception exception, bool throwException = true )
    {
      // Already reported, so no second box is shown.
      if( exception is PluginException )
      {
        if( throwException )
          throw exception;
        return;
      }
      
      string message = GetLastScanPluginError( exception.Message );

      MessageBoxChildWindow box = new MessageBoxChildWindow( message, false, false );
      box.HasCloseButton = false;
      box.Show();

      // The error is wrapped in PluginException so callers further up do not show it again.
      if( throwException )
        throw new PluginException( message );
    }

    public static string UserToken
    {
      get
      {
        App app = (App)Current;
        return app._userToken;
      }
    }


    public App()
    {
      // Handlers are attached before InitializeComponent, so Startup runs only after both are in
      // place.
      this.Startup += this.Application_Startup;
      this.Exit += this.Application_Exit;
      this.UnhandledException += this.Application_UnhandledException;

      InitializeComponent();
    }

    private void Application_Startup( object sender, StartupEventArgs e )
    {
      HtmlElement bodyElem = HtmlPage.Document.Body;

      ScriptObject scriptObject = (ScriptObject)HtmlPage.Window;

      // Values come HTML-encoded from the host page and are decoded before use.
      UserProfile.ApplicationServer = HttpUtility.HtmlDecode( (string)scriptObject.Invoke( "gsGetAttribute", "applicationServerUrl" ) );
      string customAuthentication = HttpUtility.HtmlDecode( (string)scriptObject.Invoke( "gsGetAttribute", "useCustomAuthentication" ) );
      UserProfile.UseCustomAuthentication = !string.IsNullOrEmpty( customAuthentication ) && customAuthentication.ToLower() == "true";

      // int.Parse throws if either attribute is missing or not a number.
      UserProfile.UserId = int.Parse( (string)scriptObject.Invoke( "gsGetAttribute", "userId" ) );
      UserProfile.ProjectID = int.Parse( (string)scriptObject.Invoke( "gsGetAttribute", "projectId" ) );

      // ищем не привязан ли клиент к серверу
      UserProfile.UseClientHttp = ( new Uri( UserProfile.ApplicationServer ).Host != App.Current.Host.Source.Host ) && !string.IsNullOrEmpty( GetCookieValue( TicketCookieName, "" ) );

      UserProfile.Login = string.Empty;
      string encLogin = GetCookieValue( "WelleLiaTmpSts", "Key" );
      if( !string.IsNullOrEmpty( encLogin ) )
        UserProfile.Login = convertCookie( encLogin );

      // If no password was decrypted, the login is cleared as well, so credentials are either both
      // present or both empty.
      UserProfile.Password = string.Empty;
      string encPass = GetCookieValue( "WelleLiaTmpSts", "Val" );
      if( !string.IsNullOrEmpty( encPass ) )
        UserProfile.Password = convertCookie( encPass );
      if( UserProfile.Password.Length == 0 )
        UserProfile.Login = "";

      string curLanguageCode = (string)scriptObject.Invoke( "gsGetAttribute", "curLanguage" );

      // The CultureInfo constructor throws for an unknown culture name, and both the UI culture
      // and the formatting culture follow it.
      System.Threading.Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo( curLanguageCode );
      System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo( curLanguageCode ); 

      _userToken = (string)scriptObject.Invoke( "gsGetAttribute", "token" );
      if( string.IsNullOrEmpty( _userToken ) )
      {
        // если не авторизовались, то переходим на страницу авторизации
        string loginPage = GetServerUrl() + "Login.aspx";
        HtmlPage.Window.Navigate( new Uri( loginPage ) );
        // Returning here skips plugin start, MainPage and the timer.
        return;
      }
      else
        if( _userToken == "hash" )
          _userToken = "";

      // Same "user:password" Base64 form as HTTP Basic credentials: login "a" with password "b"
      // gives "YTpi".
      UserProfile.AuthorizationValue = Convert.ToBase64String( System.Text.Encoding.UTF8.GetBytes( UserProfile.Login + ":" + UserProfile.Password ) );

      
      // RegisterPrefix affects only later WebRequest.Create calls, so this must come before any
      // request.
      if( UserProfile.UseClientHttp )
      {
        // для клиентской привязки надо зарегистрировать http и https
        System.Net.WebRequest.RegisterPrefix( "http://", System.Net.Browser.WebRequestCreator.ClientHttp );
        System.Net.WebRequest.RegisterPrefix( "https://", System.Net.Browser.WebRequestCreator.ClientHttp );
      }

      HtmlPage.RegisterScriptableObject( "activity", this );

      // initPlugin may start navigation to the scanning page, but startup still goes on to build
      // MainPage.
      initPlugin( getLanguageCode( curLanguageCode ), HttpUtility.HtmlDecode( (string)scriptObject.Invoke( "gsGetAttribute", "projectGuid" ) ) );

      this.RootVisual = new MainPage();

      // handledEventsToo is true, so clicks and keys already handled by child controls still count
      // as activity.
      RootVisual.AddHandler( UserControl.MouseLeftButtonDownEvent, new MouseButtonEventHandler( mouseClicked ), true );
      RootVisual.AddHandler( UserControl.KeyDownEvent, new KeyEventHandler( keyPressed ), true );

      HtmlPage.Plugin.Focus();

      // The license refresh only runs for a plugin that finished initPlugin.
      if( isPluginInitialized )
      {
        // таймер для реаутентификации пользователя по таймауту
        updateLicenseTimer.Interval = new TimeSpan( 0, 0, 10, 0 );
        updateLicenseTimer.Tick += new EventHandler( updateLicenseTimer_Tick );
        updateLicenseTimer.Start();
      }
    }

    /// <summary>
    /// Decodes Base64, decrypts it with AES-128 using the same bytes as key and IV (AesManaged
    /// defaults for mode and padding) and reads the result as UTF-8. Bad Base64 throws
    /// FormatException, and decryption errors appear when the stream is closed.
    /// </summary>
    private string convertCookie( string cookie )
    {
      byte[] encryptedBytes = Convert.FromBase64String( cookie );
      byte[] iv = Convert.FromBase64String( "PLACEHOLDERKEYBASE64AA==" );
      string decrypted = string.Empty;

      using( System.Security.Cryptography.AesManaged aes_algorithm = new System.Security.Cryptography.AesManaged() )
      {
        aes_algorithm.BlockSize = 128;
        aes_algorithm.KeySize = 128;
        aes_algorithm.Key = iv;
        aes_algorithm.IV = iv;

        using( System.Security.Cryptography.ICryptoTransform decryptor = aes_algorithm.CreateDecryptor() )
        {
          using( System.IO.MemoryStream ms = new System.IO.MemoryStream() )
          {
            System.Security.Cryptography.CryptoStream cs = new System.Security.Cryptography.CryptoStream( ms, decryptor, System.Security.Cryptography.CryptoStreamMode.Write );
            cs.Write( encryptedBytes, 0, encryptedBytes.Length );
            cs.Flush();
            // Close writes the final block into ms, and ToArray still works on the closed
            // MemoryStream.
            cs.Close();
            byte[] decryptedBytes = ms.ToArray();
            decrypted = System.Text.Encoding.UTF8.GetString( decryptedBytes, 0, decryptedBytes.Length );
          }
        }
      }
      return decrypted;
    }

    private DispatcherTimer updateLicenseTimer = new DispatcherTimer();

    /// <summary>
    /// The timer stops during the script call and starts again afterwards, so the 10-minute wait
    /// counts from the end of each refresh. Errors are ignored, so refreshing continues.
    /// </summary>
    private void updateLicenseTimer_Tick( object sender, EventArgs e )
    {
      // лицензию надо обновлять каждые 20 минут, а таймаут - 30 минут
      updateLicenseTimer.Stop();
      try
      {
        ScriptObject scriptObject = (ScriptObject)HtmlPage.Window;
        scriptObject.Invoke( "ScanPlugin_UpdateLicense" );
      }
      catch( Exception )
      {
      }

      updateLicenseTimer.Start();
    }

    private void Application_Exit( object sender, EventArgs e )
    {
      if( isPluginInitialized )
      {
        // The flag is cleared first, so deinitialization is attempted at most once.
        isPluginInitialized = false;
        try
        {
          ScriptObject scriptObject = (ScriptObject)HtmlPage.Window;
          scriptObject.Invoke( "ScanPlugin_Deinitialize" );
        }
        catch( Exception )
        {
        }
      }
    }

    private static bool isPluginInitialized = false;
    public static bool IsPluginInitialized
    {
      get
      {
        return isPluginInitialized;
      }
    }

    /// <summary>
    /// Sets isPluginInitialized only if every step succeeds. It returns early for x64 browsers,
    /// when KeepScanPlugin is false, when the plugin version is below Constants.NeedPluginVersion,
    /// on any exception, and when a current batch exists, in which case it navigates to the
    /// scanning page.
    /// </summary>
    private void initPlugin( int languageCode, string scanningProjectGuid )
    {
      try
      {
        if( HtmlPage.BrowserInformation.UserAgent.IndexOf( "x64" ) >= 0 )
          return;

        ScriptObject scriptObject = (ScriptObject)HtmlPage.Window;

        if( !(bool)scriptObject.Invoke( "KeepScanPlugin" ) )
          return;

        // Script numbers arrive as double, hence the double cast.
        int pluginVersion = (int)(double)scriptObject.Invoke( "ScanPlugin_getVersion" );
        if( pluginVersion < Constants.NeedPluginVersion )
          return;

        string login = UserProfile.Login != null ? UserProfile.Login : "";
        string password = UserProfile.Password;
        string sts = GetCookieValue( TicketCookieName, "" );
        if( !string.IsNullOrEmpty( sts ) )
        {
          login = "";
          password = sts;
        }

        scriptObject.Invoke( "ScanPlugin_Init",
          ( UserProfile.ApplicationServer != null ? UserProfile.ApplicationServer : "" ) + "\\|/" + frontOfficeStation,
          login,
          password,
          scanningProjectGuid,
          frontOfficeRole,
          frontOfficeStation,
          languageCode,
          UserProfile.UseCustomAuthentication );
        
        // Batch information is refreshed before the plugin is asked whether a current batch
        // exists.
        scriptObject.Invoke( "ScanPlugin_UpdateBatchInfos" );

        if( (bool)scriptObject.Invoke( "ScanPlugin_HasCurrentBatch" ) )
        {
          //页面跳转到扫描结果页面
          HtmlPage.Window.Navigate( new Uri( GetPageUrl( StringRes.ScanningPage ) ) );
          return;
        }
      }
      catch( Exception )
      {
        return;
      }
      
      isPluginInitialized = true;
    }

    /// <summary>
    /// Maps culture names exactly, so "en-GB" gives 0 but "pt" falls to the default 0 because only
    /// "pt-BR" is listed.
    /// </summary>
    private int getLanguageCode( string language )
    {
      switch( language )
      {
        case "en": return 0;
        case "en-US": return 0;
        case "en-GB": return 0;
        case "ru": return 1;
        case "de": return 2;
        case "fr": return 3;
        case "es": return 5;
        case "it": return 6;
        case "pl": return 15;
        case "cs": return 16;
        case "hu": return 17;
        case "pt-BR": return 27;
        case "sr": return 43;
        case "ar": return 61;
        case "ko": return 63;
        case "zh-Hans": return 64;
        default: return 0; // English!
      }
    }

    private void Application_UnhandledException( object sender, ApplicationUnhandledExceptionEventArgs e )
    {
      // If the app is running outside of the debugger then report the exception using
      // the browser's exception mechanism. On IE this will display it a yellow alert 
      // icon in the status bar and Firefox will display a script error.
      if( !System.Diagnostics.Debugger.IsAttached )
      {

        // NOTE: This will allow the application to continue running after an exception has been thrown
        // but not handled. 
        // For production applications this error handling should be replaced with something that will 
        // report the error to the website and stop the application.
        e.Handled = true;
        // BeginInvoke puts the report off until the handler has returned.
        Deployment.Current.Dispatcher.BeginInvoke( delegate { ReportErrorToDOM( e ); } );
      }
    }

    private void ReportErrorToDOM( ApplicationUnhandledExceptionEventArgs e )
    {
      try
      {
        var errMsg = e.ExceptionObject.Message + e.ExceptionObject.StackTrace;
        // Quotes and CRLFs are replaced so the message fits inside the double-quoted script string
        // passed to Eval.
        errMsg = errMsg.Replace( '"', '\'' ).Replace( "\r\n", @"\n" );

        System.Windows.Browser.HtmlPage.Window.Eval( "throw new Error(\"Unhandled Error in Silverlight Application " + errMsg + "\");" );
      }
      catch( Exception )
      {
      }
    }

    /// <summary>
    /// Remembers whether this window belongs to the batch list, which HideWaitingWindow checks.
    /// </summary>
    public static void ShowWaitingWindow(string message, bool _waitingWindowForBatchList = false)
    {
      waitingWindowForBatchList = _waitingWindowForBatchList;
      ((App) Current).showWaitingWindow(message);
    }

    private static bool waitingWindowForBatchList = false;

    /// <summary>
    /// A call with false always closes the window. A call with true closes it only if it was opened
    /// with true. The flag is reset either way: after Show(m, false), Hide(true) leaves the window
    /// open.
    /// </summary>
    public static void HideWaitingWindow(bool _waitingWindowForBatchList = false)
    {
      if (!_waitingWindowForBatchList || waitingWindowForBatchList)
        ((App)Current).hideWaitingWindow();
      waitingWindowForBatchList = false;
    }

    private void showWaitingWindow(string message)
    {
      // Closes any open window first, so at most one waiting window exists.
      hideWaitingWindow();

      waitingWindow = new WaitingWindow(message);
      waitingWindow.Show();
    }

    private void hideWaitingWindow()
    {
      if( waitingWindow != null )
      {
        waitingWindow.Close();
        waitingWindow = null;

        // Focus goes back to Verify if it is enabled, otherwise to Scan; RootVisual must already
        // be a MainPage.
        MainPage mp = (MainPage)RootVisual;
        if (mp.VerifyButton.IsEnabled)
          mp.VerifyButton.Focus();
        else
          mp.ScanButton.Focus();
      }
    }
	}
}
