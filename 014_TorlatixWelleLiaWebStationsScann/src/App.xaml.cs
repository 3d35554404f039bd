/*
 * Starts a browser-hosted scanning station and ties it to its host page. Startup reads session
 * attributes through page script calls and redirects to the login page when there is no token. It
 * then checks the browser and the scan plugin, initializes the plugin with server, session and
 * language data, shows the main page and registers script-visible objects. Static properties
 * expose per-instance state to the rest of the program through Application.Current. The class also
 * tracks the last user input, refreshes the plugin license every ten minutes, tears the plugin
 * down on logoff or exit, and turns plugin and unhandled errors into message windows.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Browser;
using System.Resources;
using Torlatix.WelleLia.WebStations.Scanning;
using System.Globalization;
using System.Windows.Threading;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Scanning
{
    public partial class App : Application
    {
        /// <summary>
        /// Set by the mouse and key handlers attached to the root visual. Before any input, the
        /// inactivity period counts from the moment the App was constructed.
        /// </summary>
        private DateTime _lastUserActivity = DateTime.Now;

        // Station type constants
        private const int scanningRole = 1;
        /// <summary>
        /// Role and station codes passed as arguments to the ScanPlugin_Init page call in
        /// initPlugin.
        /// </summary>
        private const int scanningStation = 14;

        /// <summary>
        /// Created in Application_Startup only after the plugin initializes, then registered for
        /// script as "eventsProcessor". It stays null when startup stops early.
        /// </summary>
        public static PluginEventsProcessor CurrentPluginEventsProcessor;
        /// <summary>
        /// Session token read at startup. When it is empty, GetPageUrl adds no hash query.
        /// </summary>
        private string _userToken = null;
        private string _createBatchParamsStr = null;
        /// <summary>
        /// Holds -1 when the page attribute is missing or is not an integer.
        /// </summary>
        private int _openRescanTaskId;
        private bool _closeAfterSentBatchUploaded = false;
        /// <summary>
        /// Starts at -1 and is read and written only through LastSentBatchID.
        /// </summary>
        private int _lastSentBatchID = -1;
        /// <summary>
        /// The waiting window currently shown, replaced each time showWaitingWindow runs.
        /// </summary>
        private WaitingWindow _waitingWindow = null;

        /// <summary>
        /// Page script can call this once the App is registered as "activity". It navigates to the
        /// login page first and then tears down the main page and the plugin.
        /// </summary>
        [ScriptableMember]
        public void LogOff()
        {
            HtmlPage.Window.Navigate(new Uri(GetServerUrl() + "Login.aspx"));
            Deinitialize();
        }
        
        /// <summary>
        /// Reports whole minutes, truncated, since the last click or key press. For example, 2
        /// minutes 59 seconds gives 2.
        /// </summary>
        [ScriptableMember]
        public int GetUserInactivityPeriod()
        {
            return (int)(DateTime.Now - _lastUserActivity).TotalMinutes;
        }

        /// <summary>
        /// Registered with handledEventsToo set to true, so clicks already handled by inner
        /// controls still count as activity.
        /// </summary>
        private void mouseClicked(object sender, MouseButtonEventArgs e)
        {
            _lastUserActivity = DateTime.Now;
        }

        private void keyPressed(object sender, KeyEventArgs e)
        {
            _lastUserActivity = DateTime.Now;
        }

        public App()
        {
            // The handlers are hooked before InitializeComponent, so startup, exit and unhandled
            // errors all reach this class.
            this.Startup += this.Application_Startup;
            this.Exit += this.Application_Exit;
            this.UnhandledException += this.Application_UnhandledException;

            InitializeComponent();
        }

        /// <summary>
        /// This and the static accessors below cast Application.Current to App, so they only work
        /// while this App is the running application.
        /// </summary>
        public static string UserToken
        {
            get
            {
                App app = (App)Application.Current;
                return app._userToken;
            }
        }

        /// <summary>
        /// Raw createBatchParams page attribute, stored without parsing.
        /// </summary>
        public static string CreateBatchParamsStr
        {
            get
            {
                App app = (App)Application.Current;
                return app._createBatchParamsStr;
            }

            set
            {
                App app = (App)Application.Current;
                app._createBatchParamsStr = value;
            }
        }

        public static int OpenRescanTaskId
        {
            get
            {
                App app = (App)Application.Current;
                return app._openRescanTaskId;
            }

            set
            {
                App app = (App)Application.Current;
                app._openRescanTaskId = value;
            }
        }

        public static bool CloseAfterSentBatchUploaded
        {
            get
            {
                App app = (App)Application.Current;
                return app._closeAfterSentBatchUploaded;
            }

            set
            {
                App app = (App)Application.Current;
                app._closeAfterSentBatchUploaded = value;
            }
        }

        public static int LastSentBatchID
        {
            get
            {
                App app = (App)Application.Current;
                return app._lastSentBatchID;
            }

            set
            {
                App app = (App)Application.Current;
                app._lastSentBatchID = value;
            }
        }

        /// <summary>
        /// Parses document.cookie as "name=value" entries and, when subName is given, parses the
        /// value as "sub=value" pairs joined by '&amp;'. For example, with the cookies
        /// "A=x=1&amp;y=2; B=3", ("A","y") returns "2" and ("B","") returns "3". Any miss returns
        /// "".
        /// </summary>
        public static string GetCookieValue(string name, string subName)
        {
            if (String.IsNullOrEmpty(HtmlPage.Document.Cookies))
                return "";

            // A null or empty name returns the whole cookie string without parsing it.
            if (String.IsNullOrEmpty(name))
                return HtmlPage.Document.Cookies;

            // Splitting on spaces as well as semicolons removes the space that follows each
            // semicolon.
            string[] cookies = HtmlPage.Document.Cookies.Split(new char[] { ' ', ';' }, StringSplitOptions.RemoveEmptyEntries);
            foreach (string singleCookie in cookies)
            {
                // Matching on name followed by "=" keeps "A" from matching a cookie named "AB". If
                // the sub-key is missing here, the loop goes on to later cookies.
                if (singleCookie.StartsWith(name + "="))
                {
                    string cookieValue = singleCookie.Substring(name.Length + 1);
                    if (String.IsNullOrEmpty(subName))
                        return cookieValue;

                    string[] subValues = cookieValue.Split(new char[] {'&'}, StringSplitOptions.RemoveEmptyEntries);
                    foreach (string singleSubValue in subValues)
                    {
                        if (singleSubValue.StartsWith(subName + "="))
                            return singleSubValue.Substring(subName.Length + 1);
                    }
                }
            }
            return "";
        }

        /// <summary>
        /// Cuts the source URL of the .xap after its last slash, so a source ending in
        /// "/Station/App.xap" yields everything up to and including "/Station/". The assert
        /// requires a slash after the first character.
        /// </summary>
        public static string GetServerUrl()
        {
            string xapUrl = Application.Current.Host.Source.AbsoluteUri;
            int index = xapUrl.LastIndexOf('/');
            Tools.InvalidOperationAssert(index > 0);
            return xapUrl.Substring(0, index + 1);
        }

        /// <summary>
        /// The token is appended as a hash query only when it is non-empty. A session whose token
        /// was the "hash" placeholder gets plain URLs.
        /// </summary>
        public static string GetPageUrl(string pageName)
        {
            string url = GetServerUrl() + pageName;

            if (!string.IsNullOrEmpty(UserToken))
                url = url + "?hash=" + UserToken;

            return url;
        }

        /// <summary>
        /// Asks the page's ScanPlugin_getLastError function for the plugin's own message. The given
        /// text is used when that call fails or returns nothing.
        /// </summary>
        public static string GetLastScanPluginError(string exceptionError)
        {
            string pluginError;
            try
            {
                pluginError = (string)HtmlPage.Window.Invoke("ScanPlugin_getLastError");
                if (!string.IsNullOrEmpty(pluginError))
                    return pluginError;
            }
            catch (Exception) // Do not pay attention to exceptions of the GetLastScanPluginError procedure
            {
            }
            return exceptionError;
        }

        /// <summary>
        /// A PluginException means the message was already shown, so it is rethrown or ignored
        /// without a second box. Any other exception shows a box with no close button and, when
        /// throwing, becomes a PluginException, which Application_UnhandledException then skips.
        /// </summary>
        public static void ShowLastScanPluginError(Exception exception, bool throwException = true)
        {
            if (exception is PluginException)
            {
                if (throwException)
                    throw exception;
                else
                    return;
            }
            string message = GetLastScanPluginError(exception.Message);
            MessageBoxChildWindow messageBox = new MessageBoxChildWindow(message, false, false);
            messageBox.HasCloseButton = false;
            messageBox.Show();
            if (throwException)
                throw new PluginException(message);
        }

        public static System.Windows.Media.Brush GetResourceBrush(string brushName)
        {
            App app = (App)Application.Current;
            return (System.Windows.Media.Brush)app.Resources[brushName];
        }

        /// <summary>
        /// Gives static code the deployment's UI dispatcher, which Application_UnhandledException
        /// uses to open its window later.
        /// </summary>
        public static System.Windows.Threading.Dispatcher Dispatcher
        {
            get
            {
                return Deployment.Current.Dispatcher;
            }
        }

        private void Application_Startup(object sender, StartupEventArgs e)
        {
            HtmlElement body = HtmlPage.Document.Body;
            // Get session variable
            _userToken = (string)HtmlPage.Window.Invoke("gsGetAttribute", "token");
            // Without a token, nothing else is read or initialized; the browser is sent to the
            // login page.
            if (string.IsNullOrEmpty(_userToken))
            {
                string loginPage = GetServerUrl() + "Login.aspx";
                HtmlPage.Window.Navigate(new Uri(loginPage));
                return;
            }
            else if (_userToken == "hash")
                _userToken = ""; // If there is no token in the session then token = hash

            CreateBatchParamsStr = (string)HtmlPage.Window.Invoke("gsGetAttribute", "createBatchParams");
 
            string sOpenRescanTaskId = (string)HtmlPage.Window.Invoke("gsGetAttribute", "openRescanTaskId");
            int iOpenRescanTaskId = -1;
            // For example, "42" gives 42, while a missing attribute or "abc" gives -1.
            if (!string.IsNullOrEmpty(sOpenRescanTaskId) && int.TryParse(sOpenRescanTaskId, out iOpenRescanTaskId))
                OpenRescanTaskId = iOpenRescanTaskId;
            else
                OpenRescanTaskId = -1;

            string sCloseAfterSentBatchUploaded = (string)HtmlPage.Window.Invoke("gsGetAttribute", "closeAfterSentBatchUploaded");
            // Only a case-insensitive "True" sets the flag; values such as "1" or "yes" leave it
            // false.
            CloseAfterSentBatchUploaded = !string.IsNullOrEmpty(sCloseAfterSentBatchUploaded) && string.Equals(sCloseAfterSentBatchUploaded, bool.TrueString, StringComparison.OrdinalIgnoreCase);

            string errorMessage = "";
            // initPlugin returns false with an empty message when it has already shown its own
            // install prompt. Only a non-empty message is shown here.
            if (!initPlugin(ref errorMessage))
            {
                if (!string.IsNullOrEmpty(errorMessage))
                {
                    // Create container for MessageBoxChildWindow
                    RootVisual = new Grid();
                    RootVisual.AddHandler(UIElement.MouseLeftButtonDownEvent, new MouseButtonEventHandler(mouseClicked), true);
                    RootVisual.AddHandler(UIElement.KeyDownEvent, new KeyEventHandler(keyPressed), true);
                    MessageBoxChildWindow messageBox = new MessageBoxChildWindow(errorMessage, false, false);
                    messageBox.HasCloseButton = false;
                    // errorWindowClosed leaves for the home page only when OK was clicked.
                    messageBox.Closed += errorWindowClosed;
                    messageBox.Show();
                }
                return;
            }

            RootVisual = new MainPage(true);

            // !These lines cannot run before initializePlugin!
            RootVisual.AddHandler(UIElement.MouseLeftButtonDownEvent, new MouseButtonEventHandler(mouseClicked), true);
            RootVisual.AddHandler(UIElement.KeyDownEvent, new KeyEventHandler(keyPressed), true);
            // Focuses the plugin host element so that key presses reach the application.
            HtmlPage.Plugin.Focus();
            CurrentPluginEventsProcessor = new PluginEventsProcessor();
            // These registration names are how page script reaches the events processor and this
            // App's ScriptableMember methods.
            HtmlPage.RegisterScriptableObject("eventsProcessor", CurrentPluginEventsProcessor);
            HtmlPage.RegisterScriptableObject("activity", this);

            updateLicenseTimer.Interval = new TimeSpan(0, 10, 0);
            updateLicenseTimer.Tick += updateLicenseTimer_Tick;
            // The license refresh first runs ten minutes after startup.
            updateLicenseTimer.Start();
        }

        readonly DispatcherTimer updateLicenseTimer = new DispatcherTimer();
        private void updateLicenseTimer_Tick(object sender, EventArgs e)
        {
            // Stopping and restarting around the call measures the next ten minutes from the end
            // of this update. The restart also happens when the update failed.
            updateLicenseTimer.Stop();
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_UpdateLicense");
            }
            catch (Exception exception)
            {
                // Passing false shows the error without throwing, so the timer is still restarted.
                App.ShowLastScanPluginError(exception, false);
            }
            updateLicenseTimer.Start();
        }

        private void errorWindowClosed(object sender, EventArgs e)
        {
            if (((MessageBoxChildWindow)sender).OkClicked)
                HtmlPage.Window.Navigate(new Uri(GetPageUrl("HomePage.aspx")));
        }

        /// <summary>
        /// Static flag set only after a successful init. It makes Deinitialize do its teardown at
        /// most once per initialization.
        /// </summary>
        private static bool isPluginInitialized = false;

        /// <summary>
        /// Returns true only when the plugin init call succeeded. It returns false with a message
        /// for the caller to show, or false with an empty message after showing an install prompt
        /// itself.
        /// </summary>
        private bool initPlugin(ref string errorMessage)
        {
            try
            {
                // A 64-bit browser is rejected before any plugin call is made.
                if (HtmlPage.BrowserInformation.UserAgent.IndexOf("x64") >= 0)
                {
                    errorMessage = StringRes.Browser64Mode;
                    return false;
                }

                HtmlElement body = HtmlPage.Document.Body;
                // Page attributes arrive HTML-encoded and are decoded before being passed to the
                // plugin.
                string serverURL = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", "applicationServer"));
                string projectGUID = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", "scanningProjectGUID"));

                // Try get session key from temp cookie first. Then if there is no key, cookie value will be taken from a permanent cookie.
                string tmpCookie = GetCookieValue("WelleLiaTmpPrn", "");
                string sessionKey = string.Empty;
                // When the temporary cookie is set, its raw value becomes the session value and
                // the key stays empty. Otherwise both key and value are decrypted from sub-keys of
                // the other cookie.
                if (String.IsNullOrEmpty(tmpCookie))
                {
                    string encodedKey = GetCookieValue("WelleLiaTmpSts", "Key");
                    if (!string.IsNullOrEmpty(encodedKey))
                        sessionKey = convertCookie(encodedKey);
                }
                string sessionVal = string.Empty;
                if (String.IsNullOrEmpty(tmpCookie))
                {
                    string encodedVal = GetCookieValue("WelleLiaTmpSts", "Val");
                    if (!string.IsNullOrEmpty(encodedVal))
                        sessionVal = convertCookie(encodedVal);
                }
                else
                    sessionVal = tmpCookie;
                string useCustomAuthentication = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", "useCustomAuthentication"));
                bool needToSendUserName = !string.IsNullOrEmpty(useCustomAuthentication) && useCustomAuthentication.ToLower() == "true";

                // A key is never sent without a value.
                if (sessionVal.Length == 0)
                    sessionKey = "";

                // Send language to the AnyBatch
                string lang = (string)HtmlPage.Window.Invoke("gsGetAttribute", "curLanguage");
                // CultureInfo throws on a null or unknown name. The outer catch turns that into an
                // error message.
                System.Threading.Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo(lang);
                System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo(lang);
                int languageCode = getLanguageCode(lang);

                // Ensure that ScanPlugin is installed
                string webInstallerURL = "";
                try
                {
                    if ((bool)HtmlPage.Window.Invoke("KeepScanPlugin"))
                    {
                        // Script numbers arrive as double and are truncated to int. A negative
                        // version means the plugin is not installed; a version below
                        // Constants.NeedPluginVersion means it is too old.
                        int pluginVersion = (int)((double)HtmlPage.Window.Invoke("ScanPlugin_getVersion"));
                        if (pluginVersion < 0)
                        {
                            errorMessage = StringRes.PluginInstallPrompt;
                            webInstallerURL = StringRes.PluginInstallPromptSub;
                        }
                        else if (pluginVersion < Constants.NeedPluginVersion)
                        {
                            errorMessage = StringRes.ObsoletePlugin;
                            webInstallerURL = StringRes.ObsoletePluginSub;
                        }
                    }
                    else
                    {
                        // When KeepScanPlugin returns false or any of these calls throws, the
                        // install prompt is used.
                        errorMessage = StringRes.PluginInstallPrompt;
                        webInstallerURL = StringRes.PluginInstallPromptSub;
                    }
                }
                catch (Exception)
                {
                    errorMessage = StringRes.PluginInstallPrompt;
                    webInstallerURL = StringRes.PluginInstallPromptSub;
                }

                // A null server URL or session key is replaced with "" before the fixed suffix and
                // arguments are sent.
                if (string.IsNullOrEmpty(errorMessage))
                    HtmlPage.Window.Invoke(
                        "ScanPlugin_Init", (serverURL ?? "") + "\\|/11",
                        (sessionKey ?? ""), sessionVal, projectGUID, scanningRole, scanningStation, languageCode, needToSendUserName);
                else
                {
                    RootVisual = new Grid(); // Create container for MessageBoxChildWindow
                    RootVisual.AddHandler(UIElement.MouseLeftButtonDownEvent, new MouseButtonEventHandler(mouseClicked), true);
                    RootVisual.AddHandler(UIElement.KeyDownEvent, new KeyEventHandler(keyPressed), true);
                    InstallPromptChildWindow installPromptWindow = new InstallPromptChildWindow(errorMessage, webInstallerURL);
                    installPromptWindow.Show();
                    // Cleared so that the caller does not show a second window over the install
                    // prompt.
                    errorMessage = "";
                    return false;
                }
            }
            catch (Exception exception)
            {
                // Any failure, including one from ScanPlugin_Init, reports the plugin's last error
                // or else the exception text.
                errorMessage = GetLastScanPluginError(exception.Message);
            }

            if (!string.IsNullOrEmpty(errorMessage))
                return false;

            isPluginInitialized = true;
            return true;
        }

        /// <summary>
        /// Decodes the cookie text from Base64, decrypts it with AES at 128 bits using a key
        /// decoded from the resources, and returns UTF-8 text. The decoded key must be 16 bytes,
        /// and invalid Base64 or padding throws into initPlugin's catch.
        /// </summary>
        private string convertCookie(string cookie)
        {
            byte[] inputArray = Convert.FromBase64String(cookie);
            byte[] keyArray = Convert.FromBase64String(StringRes.SessionTag);
            string str = string.Empty;

            using (var des3 = new System.Security.Cryptography.AesManaged())
            {
                des3.BlockSize = 128;
                des3.KeySize = 128;
                des3.Key = keyArray;
                des3.IV = keyArray;

                using (var cTransform = des3.CreateDecryptor())
                {
                    using (var outputStream = new System.IO.MemoryStream())
                    {
                        System.Security.Cryptography.CryptoStream cryptoStream = new System.Security.Cryptography.CryptoStream(outputStream, cTransform, System.Security.Cryptography.CryptoStreamMode.Write);
                        cryptoStream.Write(inputArray, 0, inputArray.Length);
                        cryptoStream.Flush();
                        // Close writes the final block and strips padding. ToArray still works
                        // after the CryptoStream closes the memory stream.
                        cryptoStream.Close();

                        byte[] buf = outputStream.ToArray();
                        str = System.Text.Encoding.UTF8.GetString(buf, 0, buf.Length);
                    }
                }
            }
            return str;
        }

        private int getLanguageCode(string language)
        {
            // Matching is exact and case-sensitive, so codes such as "en-AU" or "de-DE" fall to
            // the default and get 0, the same as English.
            switch (language) // Languages supported by AnyBatch (WelleLiaWebStations.dll)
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

                case "ko": return 63;

                case "zh-Hans": return 64;

                default: return 0;
            }
        }

        public static void Deinitialize()
        {
            // The flag is cleared before the page call, so a second call is a no-op even if the
            // plugin call throws.
            if (isPluginInitialized)
            {
               (Application.Current.RootVisual as MainPage).Deinitialize();
               isPluginInitialized = false;
               try
               {
                   HtmlPage.Window.Invoke("ScanPlugin_Deinitialize");
               }
               catch (Exception)
               {
               }
            }
        }

        private void Application_Exit(object sender, EventArgs e)
        {
            Deinitialize();
        }

        private void Application_UnhandledException(object sender, ApplicationUnhandledExceptionEventArgs e)
        {
            try
            {
                // Marking the error handled keeps the application running. A PluginException was
                // already shown, so it is neither logged nor shown again.
                e.Handled = true;

                if (e.ExceptionObject is PluginException) // If there was handled exception previously
                    return;

                ApplicationLogger.WriteExceptionToLog(e.ExceptionObject);

                // Open logWindow with error
                App.Dispatcher.BeginInvoke(() =>
                {
                    UnexpectedErrorChildWindow logWindow = new UnexpectedErrorChildWindow();
                    logWindow.Closed += logWindowClosed;
                    logWindow.Show();
                });
            }
            catch (Exception exception)
            {
                // If logging or dispatching fails, the error is raised in page script instead.
                Deployment.Current.Dispatcher.BeginInvoke(() => 
                { 
                    reportErrorToDOM(exception);
                }); 
            }
        }

        private void logWindowClosed(object sender, EventArgs e)
        {
            // Closing the error window always leaves for the home page, carrying the token.
            HtmlPage.Window.Navigate(new Uri(GetPageUrl("HomePage.aspx")));
        }

        private void reportErrorToDOM(Exception error)
        {
            try
            {
                string errorText = error.Message + error.StackTrace;
                // Backslashes are doubled first, double quotes become single quotes and each line
                // break becomes the characters \n, so the text fits inside the script string
                // literal. For example, "a\b" becomes "a\\b". Failures of Eval are ignored.
                errorText = errorText.Replace("\\", "\\\\").Replace('"', '\'').Replace("\r\n", "\\n").Replace("\n", "\\n").Replace("\r", "\\n");
                HtmlPage.Window.Eval("throw new Error(\"Unhandled error in Silverlight application: " + errorText + "\");");
            }
            catch
            {
            }
        }

        /// <summary>
        /// Static entry points that reach the single App instance through Application.Current.
        /// </summary>
        public static void ShowWaitingWindow(string message)
        {
            App app = (App)Application.Current;
            app.showWaitingWindow(message);
        }

        public static void HideWaitingWindow()
        {
            App app = (App)Application.Current;
            app.hideWaitingWindow();
        }

        private void showWaitingWindow(string message)
        {
            // Closes any previous window first, so at most one waiting window is shown by this
            // class.
            hideWaitingWindow();
            _waitingWindow = new WaitingWindow(message);
            _waitingWindow.Show();
        }

        private void hideWaitingWindow()
        {
            // Does nothing when no waiting window has been shown yet.
            if (_waitingWindow != null)
                _waitingWindow.Close();
        }
    }
}
