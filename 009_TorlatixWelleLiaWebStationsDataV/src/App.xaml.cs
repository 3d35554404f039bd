using System;
using System.Globalization;
using System.Linq;
using System.IO.IsolatedStorage;
using System.Net;
using System.Net.Browser;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using System.Threading;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    /// <summary>
    /// Provides application-specific behavior to supplement the default Application class.
    /// </summary>
    public partial class App : Application
    {
        #region Constants

        public const string ScriptableObjectName = "DataVerificationSilverlightApplication";

        public static readonly string TicketCookieName = "WelleLiaTmpPrn";

        #endregion

        private string _userToken;
        private Grid _rootGrid;
        private WaitChildWindow _waitWindow;
        private VerificationTask _currentTask;
        private UserSettings _currentUserSettings;
        private Exception _invalidXmlError;
        private DateTime _lastUserActivity = DateTime.Now;
        private VerificationStage _currentStage = VerificationStage.NothingToVerify;

        #region Constructor
        
        /// <summary>
        /// Default constructor. Subscribes on application events.
        /// </summary>
        public App()
        {
            Startup += this.applicationStarted;
            Exit += this.applicationExiting;
            UnhandledException += this.unhandledExceptionHappened;
            InitializeComponent();
        }
        
        #endregion

        #region Public methods

        /// <summary>
        /// Implements interface ScriptableMemberAttribute to be called from JavaScript. 
        /// Removes session (user) token and navigates to login.aspx page.
        /// </summary>
        [ScriptableMemberAttribute]
        public void LogOff()
        {
            // Try to save verification data to isolated storage if there is enough space and torlatix.xml has been loaded.
            try
            {
				using (IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication())
				{
					// Saving only happens when free space is at least twice the task's XML size.
					// For example, 3 MB of XML needs 6 MB free. Otherwise nothing is saved and
					// log-off continues.
					if (storage.AvailableFreeSpace >= CurrentTask.XmlSize * 2)
					{
                        CurrentTask.SaveXmlToIsolatedStorage(storage);
					}
				}
            }
            catch (Exception)
            {
            }
            // Exit confirmation is turned off before navigating, so OnBeforeUnload returns an
            // empty string and the browser shows no leave-page prompt for a deliberate log-off.
            _currentTask.ShouldConfirmExit = false;
            ShowWaitWindow(StringRes.VerificationAborted);
            HtmlPage.Window.Navigate(new Uri(XapFullPath + "Login.aspx"));
        }

        /// <summary>
        /// Calculates user inactivity period in minutes.
        /// </summary>
        /// <returns></returns>
        [ScriptableMemberAttribute]
        public int GetUserInactivityPeriod()
        {
            // Whole minutes, truncated. For example, 119 seconds of inactivity gives 1. Any
            // mouse-down or key-down anywhere under the root resets the period.
            return (int)(DateTime.Now - _lastUserActivity).TotalMinutes;
        }

        /// <summary>
        /// Gets cookie value by cookie name and SubKey name.
        /// </summary>
        /// <param name="name">Cookie name.</param>
        /// <param name="subName">SubKey name.</param>
        /// <returns></returns>
        public static string GetCookieValue(string name, string subName)
        {
            // No cookies gives an empty string, and an empty name returns the whole cookie string
            // without parsing it.
            if (string.IsNullOrEmpty(HtmlPage.Document.Cookies))
            {
                return "";
            }

            if (string.IsNullOrEmpty(name))
            {
                return HtmlPage.Document.Cookies;
            }

            // Splitting on both space and ';' drops the "; " separators. A cookie value that
            // contains a space would be split too.
            string[] cookies = HtmlPage.Document.Cookies.Split(new char[] { ' ', ';' }, StringSplitOptions.RemoveEmptyEntries);
            foreach (string cookie in cookies)
            {
                // Matching on name + "=" avoids prefix hits, so "ab" does not match "abc=1". The
                // first match wins, and a missing sub-key gives an empty string.
                if (cookie.StartsWith(name + "="))
                {
                    string cookieValue = cookie.Substring(name.Length + 1);
                    if (string.IsNullOrEmpty(subName))
                    {
                        return cookieValue;
                    }
                    else
                    {
                        // Sub-keys are '&'-separated pairs. For example, "a=1&b=2" with sub-key
                        // "b" gives "2".
                        string[] subCookies = cookieValue.Split(new char[] { '&' }, StringSplitOptions.RemoveEmptyEntries);
                        foreach (string subCookie in subCookies)
                        {
                            if (subCookie.StartsWith(subName + "="))
                            {
                                return subCookie.Substring(subName.Length + 1);
                            }
                        }
                    }
                }
            }

            return "";
        }
        #endregion

        #region Handlers

        private void mouseClicked(object sender, MouseButtonEventArgs e)
        {
            _lastUserActivity = DateTime.Now;
        }

        private void keyPressed(object sender, KeyEventArgs e)
        {
            _lastUserActivity = DateTime.Now;
        }

        #endregion

        #region Static methods

        /// <summary>
        /// Gets current task. Needed in static methods.
        /// </summary>
        public static VerificationTask CurrentTask
        {
            get
            {
                App app = Application.Current as App;
                return app._currentTask;
            }
        }

        /// <summary>
        /// Gets current user settings. Needed in static methods.
        /// </summary>
        public static UserSettings CurrentSettings
        {
            get
            {
                App app = Application.Current as App;
                return app._currentUserSettings;
            }
        }

        /// <summary>
        /// Gets current dispatcher.
        /// </summary>
        public static Dispatcher CurrentDispatcher
        {
            get
            {
                return Deployment.Current.Dispatcher;
            }
        }

        /// <summary>
        /// Gets user token.
        /// </summary>
        public static string UserToken
        {
            get
            {
                App app = Application.Current as App;
                return app._userToken;
            }
        }

        /// <summary>
        /// Returns URL to the specified page with user token str
        /// </summary>
        /// <param name="pageName">Page name.</param>
        /// <returns>URL string</returns>
        public static string GetPageUrl(string pageName)
        {
            string url = XapFullPath + pageName;

            // Add user token parameter if it exists.
            if (!string.IsNullOrEmpty(UserToken))
            {
                // If the page already has a query string, the token is appended with '&',
                // otherwise with '?'. For example, "List.aspx?q=1" becomes
                // "List.aspx?q=1&hash=<token>".
                if (pageName.IndexOf("?") >= 0)
                {
                    url += "&hash=" + UserToken;
                }
                else
                {
                    url += "?hash=" + UserToken;
                }
            }

            return url;
        }

        /// <summary>
        /// Gets full path to .xap file ending with '/' symbol.
        /// </summary>
        public static string XapFullPath
        {
            get
            {
                String sourceString = Application.Current.Host.Source.AbsoluteUri;
                // Everything after the last '/' of the .xap URI is cut off, so the path ends with
                // '/'. For example, ".../app/Client.xap" gives ".../app/". A URI with no slash
                // past index 0 fails the assertion.
                int lastSlashIndex = sourceString.LastIndexOf('/');
                Assertions.OperationValid(lastSlashIndex > 0);
                return sourceString.Substring(0, lastSlashIndex + 1);
            }
        }

        /// <summary>
        /// Sets page to current dispatcher. Used to implement navigation between pages.
        /// </summary>
        /// <param name="page">Page to set.</param>
        public static void SetPage(ApplicationPage page)
        {
            // The page swap is queued on the dispatcher, so callers on other threads can use it.
            // The grid is cleared first so only one verification page is ever shown. An unknown
            // page leaves the grid empty and fails the assertion.
            App.CurrentDispatcher.BeginInvoke(() => {
                App app = Application.Current as App;
                app._rootGrid.Children.Clear();
                switch (page)
                {
                    case ApplicationPage.GroupVerificationPage:
                        app._rootGrid.Children.Add(new GroupVerification());
                        return;
                    case ApplicationPage.CheckmarkVerificationPage:
                        app._rootGrid.Children.Add(new CheckmarkVerification());
                        return;
                    case ApplicationPage.ContextVerificationPage:
                        app._rootGrid.Children.Add(new ContextVerification());
                        return;

                    default:
                        Assertions.ArgumentValid(false);
                        return;
                }
            });
        }

        /// <summary>
        /// Gets xaml Style resource by specified name.
        /// </summary>
        /// <param name="styleName">Style resource name.</param>
        /// <returns></returns>
        public static Style GetXamlStyle(string styleName)
        {
            App app = Application.Current as App;
            return app.Resources[styleName] as Style;
        }

        /// <summary>
        /// Gets xaml Brush resource by specified name.
        /// </summary>
        /// <param name="brushName">Brush resource name.</param>
        /// <returns></returns>
        public static Brush GetXamlBrush(string brushName)
        {
            App app = Application.Current as App;
            return app.Resources[brushName] as Brush;
        }

        /// <summary>
        /// Shows 'wait' window with specified prompt string.
        /// </summary>
        /// <param name="prompt">Prompt string.</param>
        public static void ShowWaitWindow(string prompt)
        {
            App app = Application.Current as App;
            // Any open wait window is closed first, so at most one is shown. HideWaitWindow keeps
            // the reference, and closing it again is left to the window.
            if (app._waitWindow != null)
            {
                app._waitWindow.Close();
            }
            app._waitWindow = new WaitChildWindow(prompt);
            app._waitWindow.Show();
        }

        /// <summary>
        /// Hides previously shown 'Wait' window.
        /// </summary>
        public static void HideWaitWindow()
        {
            App app = Application.Current as App;
            if (app._waitWindow != null)
            {
                app._waitWindow.Close();
            }
        }

        /// <summary>
        /// Displays message string in MessageBox internal control.
        /// </summary>
        /// <param name="message">Message string.</param>
        public static void InvokeMessageBox(string message)
        {
            // The message box is queued on the dispatcher, so this can be called from request
            // callbacks off the UI thread.
            CurrentDispatcher.BeginInvoke(() => { MessageBox.Show(message, StringRes.MessageBoxCaption, MessageBoxButton.OK); });
        }

        /// <summary>
        /// Handles InvalidXml error.
        /// </summary>
        /// <param name="error">Error message string.</param>
        public static void SetInvalidXmlError(Exception error)
        {
            App app = Application.Current as App;
            app._invalidXmlError = error;
        }

        /// <summary>
        /// Changes verification application stage by specified parameter.
        /// </summary>
        /// <param name="newStage">VerificationStage parameter.</param>
        public static void ChangeVerificationStage(VerificationStage newStage)
        {
            App app = Application.Current as App;
            // Once verification has completed, later stage changes are ignored unless the task is
            // in offline mode. Any stage change that gets past this check leaves offline mode.
            if (app._currentStage == VerificationStage.VerificationCompleted)
            {
                if (!app._currentTask.IsInOfflineMode)
                {
                    return;
                }
            }

            app._currentTask.IsInOfflineMode = false;

            app._currentStage = newStage;
            switch (newStage)
            {
                case VerificationStage.InvalidXml:
                    MessageBox.Show(StringRes.InvalidXml, StringRes.MessageBoxCaption, MessageBoxButton.OK);
                    App.CurrentTask.SendToExceptionsSilently(StringRes.InvalidXml);
                    return;
                case VerificationStage.NothingToVerifyFromLocalStorage:
                    App.CurrentTask.SaveChangesAndNothingToVerify();
                    return;
                case VerificationStage.NothingToVerify:
                    MessageBox.Show(StringRes.NothingToVerify, StringRes.MessageBoxCaption, MessageBoxButton.OK);
                    App.CurrentTask.NothingToVerify();
                    return;
                case VerificationStage.GroupVerification:  
                    App.SetPage(ApplicationPage.GroupVerificationPage);
                    return;
                case VerificationStage.CheckmarkGroupVerification:
                    // Context sets are refreshed from the group results before the checkmark count
                    // is read, because the context stage that may follow relies on them.
                    App.CurrentTask.UpdateContextSetsAfterGroupVerification();
                    if (App.CurrentTask.CheckmarkSets.Count > 0)
                    {
                        App.SetPage(ApplicationPage.CheckmarkVerificationPage);
                    }
                    else
                    {
                        // With no checkmark sets the stage chains straight on. An empty context
                        // set list then chains on to completion, so one call can run through
                        // several stages.
                        App.ChangeVerificationStage(VerificationStage.ContextVerification);
                    }
                    return;
                case VerificationStage.ContextVerification:
                    if (App.CurrentTask.ContextSets.Count > 0)
                    {
                        App.SetPage(ApplicationPage.ContextVerificationPage);
                    }
                    else
                    {
                        App.ChangeVerificationStage(VerificationStage.VerificationCompleted);
                    }
                    return;
                case VerificationStage.VerificationCompleted:
                    App.CurrentTask.FinishVerification();
                    return;

            }
            // Reached only for a stage with no case above, because every case returns.
            Assertions.OperationValid(false);
        }

        #endregion

        private void applicationStarted(object sender, StartupEventArgs e)
        {
            // These tags are needed to work with applications installed in different virtual directories.
            HtmlDocument document = HtmlPage.Document;
            HtmlElement mainBody = document.Body;

            // Set application language.
            string language = (string)((ScriptObject)HtmlPage.Window).Invoke("gsGetAttribute", "curLanguage");
            // UI culture and formatting culture are both set from the page's language attribute
            // before any page is created, so the resources and numbers follow it.
            Thread.CurrentThread.CurrentUICulture = new CultureInfo((string)language);
            Thread.CurrentThread.CurrentCulture = new CultureInfo((string)language);

            // Retrieve user token from the page.
            _userToken = (string)((ScriptObject)HtmlPage.Window).Invoke("gsGetAttribute", "token");
            // With no token the app goes to the login page and returns before the root visual,
            // handlers or task are created. CurrentTask stays null, and applicationExiting checks
            // for that.
            if (string.IsNullOrEmpty(_userToken))
            {
                // Login page path will be succesfully returned only in case of file deployment
                // (from .xap file placed near the Login.aspx file).
                string loginPageUrl = XapFullPath + "Login.aspx";

                // Refreshes login page to save session continuity.
                HtmlPage.Window.Navigate(new Uri(loginPageUrl));
                
                // Closes application.
                return;
            }
            else if (_userToken == "hash")
            {
                _userToken = "";
            }

            // Create visual root grid.
            _rootGrid = new Grid();
            // The root grid handlers are registered with handledEventsToo set to true, so keys and
            // clicks already handled by child controls still count as activity and still reach the
            // log shortcut.
            _rootGrid.AddHandler(UIElement.KeyDownEvent, new KeyEventHandler(rootKeyPressed), true);
            _rootGrid.GotFocus += new RoutedEventHandler(rootGridGotFocus);
            _rootGrid.MouseEnter += new MouseEventHandler(rootGridMouseEnter);

            this.RootVisual = _rootGrid;

            // Set event handlers.
            this.RootVisual.AddHandler(UIElement.MouseLeftButtonDownEvent, new MouseButtonEventHandler(this.mouseClicked), true);
            this.RootVisual.AddHandler(UIElement.KeyDownEvent, new KeyEventHandler(this.keyPressed), true);

            // Register JavaScript-scriptable object.
            HtmlPage.RegisterScriptableObject("activity", this);

            // Load user settings from IsolatedStorage.
            _currentUserSettings = UserSettings.LoadFromIsolatedStorage();

            // Open data verification task.
            _currentTask = new VerificationTask();

            // The client HTTP stack has to be registered before any request is created, so this
            // comes before the server object opens the task.
            if (_currentTask.TaskInformation.UseClientHttp)
            {
                WebRequest.RegisterPrefix("http://", WebRequestCreator.ClientHttp);
                WebRequest.RegisterPrefix("https://", WebRequestCreator.ClientHttp);
            }

            AsyncApplicationServer appServer = new AsyncApplicationServer();
            appServer.TaskOpened += taskOpened;
            appServer.ExecuteOpenDataVerificationTask();
        }

        private void rootGridMouseEnter(object sender, MouseEventArgs e)
        {
            // When the session has been closed, returns to the documents list or to the queue list
            // depending on task.TaskInformation.ShouldReturnToDocView.
            if (_currentTask != null && _currentTask.TaskInformation.SessionId == -1)
            {
                _currentTask.ShouldConfirmExit = false;
                HtmlPage.Window.Navigate(new Uri(GetPageUrl(_currentTask.TaskInformation.ShouldReturnToDocView ?
                    NonLocalizedStrings.DocumentsPagePath : NonLocalizedStrings.QueueListPagePath)));
            }
        }

        private void rootGridGotFocus(object sender, RoutedEventArgs e)
        {
            // When the session has been closed, returns to the documents list or to the queue list
            // depending on task.TaskInformation.ShouldReturnToDocView.
            if (_currentTask != null && _currentTask.TaskInformation.SessionId == -1)
            {
                _currentTask.ShouldConfirmExit = false;
                HtmlPage.Window.Navigate(new Uri(GetPageUrl(_currentTask.TaskInformation.ShouldReturnToDocView ?
                    NonLocalizedStrings.DocumentsPagePath : NonLocalizedStrings.QueueListPagePath)));
            }
        }

        private void rootKeyPressed(object sender, KeyEventArgs e)
        {
            // By pressing Ctrl+Alt+Q the new window with log will be shown.
            if (e.Key == Key.Q && Keyboard.Modifiers == (ModifierKeys.Control | ModifierKeys.Alt)) 
            {
                LogChildWindow window = new LogChildWindow();
                window.Show();
            }
        }

        private void taskOpened(object sender, RequestCompletedEventArgs e)
        {
            if (!e.IsSuccessful)
            {
                InvalidOperationException invalidOperationEx = e.Error as InvalidOperationException;
                string errorMessage = invalidOperationEx != null ? invalidOperationEx.Message : StringRes.CannotOpenTask;

                UnexpectedErrorChildWindow window = new UnexpectedErrorChildWindow(StringRes.MessageBoxCaption, errorMessage);
                window.Closed += errorWindowClosed;
                window.Show();
                return;
            }

            // The session id is captured now, because OnBeforeUnload later overwrites it with 0.
            string sessionUrlPart = @"id=" + App.CurrentTask.TaskInformation.SessionId;
            // Registers session closer used when the browser tab is closed.
            HtmlPage.Window.Eval(string.Format(
                @"window.closeWelleLiaSession = function() {{
					var url = document.URL;
					var index = url.lastIndexOf('/');
					var postRequest = new XMLHttpRequest();
					var requestUrl = url.substring(0, index + 1) + 'CloseSessionHandler.ashx?' + '{0}';
					postRequest.open('GET', requestUrl, false);
					postRequest.send();
				}}", sessionUrlPart));

            // For some reason in case of Google Chrome and Firefox the ApplicationExiting event is not raised.
            // The workaround is to register the scriptable object and call it from script in OnbeforeUnload event.
            if ((HtmlPage.BrowserInformation.UserAgent.IndexOf("Chrome/") != -1) ||
                (HtmlPage.BrowserInformation.UserAgent.IndexOf("Firefox/") != -1))
            {
                HtmlPage.RegisterScriptableObject(ScriptableObjectName, this);
                HtmlPage.Window.Eval(string.Format(@"if (window.addEventListener) {{
					window.addEventListener('beforeunload', registerListeners, false);
				}} else {{
					window.onbeforeunload = registerListeners;
				}}

				function registerListeners(e) {{
					var silverlightPluginElement = document.getElementById('{0}');
					var result = silverlightPluginElement.Content.{1}.OnBeforeUnload();
					if (result.length > 0) {{
						result = '{2}';
						if (e) {{
							e.returnValue = result;
						}}
						return result;
					}}
				}}", HtmlPage.Plugin.Id, ScriptableObjectName, Torlatix.WelleLia.WebStations.DataVerification.Resources.StringRes.VerificationAborted, sessionUrlPart));

            }

            // Loads xml file.
            try
            {
                // LoadXml runs last, after the unload hooks are in place. Any exception is stored
                // and turned into the InvalidXml stage, which sends the task to exceptions.
                _currentTask.LoadXml();
            }
            catch (Exception ex)
            {
                SetInvalidXmlError(ex);
                ChangeVerificationStage(VerificationStage.InvalidXml);
                return;
            }
        }

        [ScriptableMemberAttribute]
        public string OnBeforeUnload()
        {
            try
            {
                if (_currentTask != null && _currentTask.ShouldConfirmExit)
                {
                    return StringRes.VerificationAborted;
                }
                return string.Empty;
            }
            catch
            {
                return StringRes.VerificationAborted;
            }          
			finally
			{
				if (_currentTask != null)
				{
					// The session id is cleared even when the exit prompt is shown, so later focus
					// or mouse-enter checks on the root grid see a value other than -1 and do not
					// navigate away while the page is unloading.
					_currentTask.TaskInformation.SessionId = 0;
				}
			}
        }

        private void applicationExiting(object sender, EventArgs e)
        {
            if (App.CurrentTask == null)
            {
                return;
            }

            // This runs only when the host raises Exit. The page-side runCloseSessionHandler
            // function is optional, and if the page does not define it, nothing is sent.
            string urlParams = "id=" + App.CurrentTask.TaskInformation.SessionId;
            ScriptObject closeSessionFunction = (ScriptObject)((HtmlWindow)(HtmlPage.Window)).GetProperty("runCloseSessionHandler");
            if (closeSessionFunction != null)
            {
                closeSessionFunction.InvokeSelf(urlParams);
            }
        }

        public static string EncodeBase64String(string plainString)
        {
            // Null or empty input gives an empty string rather than Base64 of zero bytes.
            if (string.IsNullOrEmpty(plainString)) 
			{
                return String.Empty;
			}
            byte[] bytes = System.Text.Encoding.UTF8.GetBytes(plainString);
            return System.Convert.ToBase64String(bytes);
        }
        private void unhandledExceptionHappened(object sender, ApplicationUnhandledExceptionEventArgs e)
        {
            try
            {
                // Indicates that the exception has been handled and will not be thrown in the application host's context.
                e.Handled = true;

                // Layout cycle exceptions are ignored.
                if (e.ExceptionObject is LayoutCycleException)
                {
                    return;
                }

                ApplicationLogger.WriteExceptionToLog(e.ExceptionObject);

				CurrentDispatcher.BeginInvoke(() =>
				{
					// Show UnexpectedError window.
					UnexpectedErrorChildWindow exceptionWindow = new UnexpectedErrorChildWindow();
					exceptionWindow.Closed += errorWindowClosed;
					exceptionWindow.Show();
				});
            }
            catch (Exception ex)
            {
				// If the handling itself fails, the error is reported on a later dispatcher pass,
				// outside this handler.
				CurrentDispatcher.BeginInvoke(() =>
				{
					// If something goes wrong, just report an error to JavaScript console.
					reportErrorToDom(ex);
				});
            }
        }

        // This is used to report an error using the browser's error handling mechanism.
        private void reportErrorToDom(Exception error)
        {
            try
            {
                String exceptionMessage = error.Message + error.StackTrace;
                // Double quotes become single quotes and CRLF becomes a literal \n, so the message
                // stays inside the JavaScript string literal passed to Eval.
                exceptionMessage = exceptionMessage.Replace('"', '\'').Replace("\r\n", @"\n");
                HtmlPage.Window.Eval("throw new Error(\"Unhandled error in Silverlight application: " + exceptionMessage + "\");");
            }
            catch
            {
                // just ignore it
            }
        }

        /// <summary>
        /// Static because it is also attached to the task-open error window. The exit prompt is
        /// turned off first, so the navigation made after the session closes is not blocked.
        /// </summary>
        private static void errorWindowClosed(object sender, EventArgs e)
        {
            if (CurrentTask != null)
            {
                CurrentTask.ShouldConfirmExit = false;
            }

            // If any unhandled exception is happened -> closes current verification session.
            AsyncApplicationServer appServer = new AsyncApplicationServer();
            appServer.SessionClosed += sessionClosed;
            appServer.ExecuteCloseSession();
        }

        private static void sessionClosed(object sender, RequestCompletedEventArgs e)
        {
            // Returns to page with queue's documents.
            HtmlPage.Window.Navigate( new Uri(GetPageUrl(
                (CurrentTask != null && CurrentTask.TaskInformation.ShouldReturnToDocView) ?
                NonLocalizedStrings.DocumentsPagePath : NonLocalizedStrings.QueueListPagePath)));
        }
    }
}
