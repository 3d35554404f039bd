/*
 * Runs the browser-side verification client. On startup it reads the culture and a user token from
 * the host page through the gsGetAttribute script function, sends the user to Login.aspx when no
 * token comes back, and otherwise asks ApplicationServerWrapper for the task. When the task
 * arrives, it either postprocesses the document IDs the page passed and then reloads the task, or
 * starts the ticket refresh timer and shows the thumbnail view. Most static members reach the
 * running instance through Application.Current, so they work only while this App is the current
 * application. It also hooks the page's beforeunload event to OnBeforeUnload, and on exit or after
 * an unhandled error it stops the ticket timer and closes the server session.
 */
using System;
using System.Net;
using System.Net.Browser;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Media;
using System.Windows.Threading;
using System.Collections.Generic;
using System.Globalization;
using System.Threading;
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class App : Application
    {
		/// <summary>
		/// Name under which this App is registered for page script; the injected beforeunload
		/// script reaches OnBeforeUnload through the plugin's Content.&lt;name&gt; path.
		/// </summary>
		public const string ScriptableObjectName = "VerificationSilverlightApplication";

		public static readonly string TicketCookieName = "WelleLiaTmpPrn";

		/// <summary>
		/// Taken from the host page's "token" attribute; the literal value "hash" is turned into an
		/// empty string, and GetPageUrl appends the token as a hash query parameter only when it is
		/// non-empty.
		/// </summary>
		private string _userToken;
		/// <summary>
		/// Stays null until createThumbnailView first runs, which is why applicationExiting checks
		/// it before use.
		/// </summary>
		private PageImageCollection _pageImages;
        private UserSettings _currentUserSettings;
        private VisualRootHelper _visualRootHelper = new VisualRootHelper();
        private PredefinedFormats _customFormats;
        /// <summary>
        /// Read by editor pages; ShowDocumentAfterRuleCheck sets it to FocusFirstField just before
        /// it builds an editor.
        /// </summary>
        private OpenDocumentMode _initialFocusMode;
		private List<int> initialFocusFieldIDs = new List<int>();

		private GeneralInformation _generalInformation;
        /// <summary>
        /// Holds at most one window and is null when none is shown; IsWaitingWindowShowing depends
        /// on that null state.
        /// </summary>
        private WaitingWindow _waitingWindow;

        /// <summary>
        /// Used as both the due time and the interval, so the first refresh fires ten minutes after
        /// the timer starts, not at once.
        /// </summary>
        public const int TicketUpdatePeriodInMinutes = 10;
        private System.Threading.Timer _updateTicketTimer;

        /// <summary>
        /// Order matters: findAdjacentDocumentId walks this list by index to find the previous or
        /// next document.
        /// </summary>
        private List<DocumentControl> _documentControls = new List<DocumentControl>();
        private List<DocumentControl> _deletedDocuments = new List<DocumentControl>();

        private int _lastDocumentId;

        /// <summary>
        /// Starts true, so leaving the page asks for confirmation; every planned navigation away
        /// sets it to false first so the beforeunload script returns no prompt.
        /// </summary>
        private bool _shouldConfirmCloseBrowser = true;
		
		/// <summary>
		/// Updated by UserHasDoneSomething and read by GetUserInactivityPeriod, which page script
		/// calls through the "activity" registration.
		/// </summary>
		private DateTime _lastUserActivity = System.DateTime.Now;

        /// <summary>
        /// Startup, Exit and UnhandledException are wired before InitializeComponent, so the
        /// handlers are in place before any startup work runs.
        /// </summary>
        public App()
        {            
            AppClosing = false;

            this.Startup += this.applicationStarted;
            this.Exit += this.applicationExiting;
            this.UnhandledException += this.unhandledExceptionHappened;

            InitializeComponent();
        }

        #region Scriptable object

        /// <summary>
        /// Clears the confirmation flag before it navigates, so OnBeforeUnload returns an empty
        /// string and the browser shows no leave-page prompt.
        /// </summary>
        [ScriptableMember]
        public void LogOff()
        {
            ShouldConfirmCloseBrowser = false;
            HtmlPage.Window.Navigate(new Uri(XapFullPath + "Login.aspx"));
        }

        [ScriptableMember]
		public int GetUserInactivityPeriod()
		{
			// Whole minutes, truncated: 9 minutes 59 seconds of inactivity gives 9.
			int res = (int)(System.DateTime.Now - _lastUserActivity).TotalMinutes;
			return res;
		}
        #endregion 

        /// <summary>
        /// Splits the page cookie string on spaces and semicolons and looks for "name="; with
        /// cookies "a=1; b=x=2&amp;y=3", name "b" returns "x=2&amp;y=3", and adding subName "y"
        /// returns "3". An empty name returns the whole cookie string, and no cookies or no match
        /// returns an empty string.
        /// </summary>
        public static string GetCookieValue(string name, string subName)
        {
            if (string.IsNullOrEmpty(HtmlPage.Document.Cookies))
                return "";

            if (string.IsNullOrEmpty(name))
                return HtmlPage.Document.Cookies;

            string[] cookies = HtmlPage.Document.Cookies.Split(new char[] { ' ', ';' }, StringSplitOptions.RemoveEmptyEntries);
            foreach (string cookie in cookies)
            {
                if (cookie.StartsWith(name + "="))
                {
                    string result = cookie.Substring(name.Length + 1);
                    if (string.IsNullOrEmpty(subName))
                        return result;
                    string[] results = result.Split(new char[] { '&' }, StringSplitOptions.RemoveEmptyEntries);
                    foreach (string res in results)
                        if (res.StartsWith(subName + "="))
                            return res.Substring(subName.Length + 1);
                }
            }
            return "";
        }


		/// <summary>
		/// Casts Application.Current to App, so callers must run inside this application;
		/// IsNotDesigner lets callers check that first.
		/// </summary>
		public static void UserHasDoneSomething()
		{
			App currentApp = (App)Application.Current;
			currentApp._lastUserActivity = System.DateTime.Now;
		}

        public static bool IsNotDesigner()
        {
            return Application.Current is App;
        }

        #region Public Properties

        /// <summary>
        /// Set to false in the constructor and to true in applicationExiting, before the session is
        /// closed.
        /// </summary>
        public static bool AppClosing { get; set; }

		public static string UserToken
		{
			get
			{
				App currentApp = (App)(App.Current);
				return currentApp._userToken;
			}
		}

		/// <summary>
		/// Builds the URL next to the XAP and adds the token with "&amp;" when pageName already has
		/// a query, or "?" when it does not; "Login.aspx?x=1" with token "abc" becomes XapFullPath
		/// + "Login.aspx?x=1&amp;hash=abc". With an empty token, nothing is added.
		/// </summary>
		public static string GetPageUrl(string pageName)
		{
			string res = XapFullPath + pageName;
			if (!String.IsNullOrEmpty(UserToken))
			{
				if (pageName.IndexOf("?") >= 0)
					res += "&hash=" + UserToken;
				else
					res += "?hash=" + UserToken;
			}
			return res;
		}

        public static Dispatcher Dispatcher
        {
            get
            {
                return Deployment.Current.Dispatcher;
            }
        }

        /// <summary>
        /// Keeps everything up to and including the last '/' of the XAP source URI, so relative
        /// page names resolve in the folder the XAP was loaded from; the assertion requires a slash
        /// after the first character.
        /// </summary>
        public static string XapFullPath
        {
            get
            {
                string fullAddressString = Current.Host.Source.AbsoluteUri;

                int separatorIndex = fullAddressString.LastIndexOf('/');
                Assertions.OperationValid(separatorIndex > 0);

                return fullAddressString.Substring(0, separatorIndex + 1);
            }
        }

        public static PageImageCollection PageImages
        {
            get { return currentApplication._pageImages; }
        }

        public static UserSettings CurrentUserSettings
        {
            get { return currentApplication._currentUserSettings; }
        }

        public static VisualRootHelper ControlTreeRoot
        {
            get { return currentApplication._visualRootHelper; }
        }

        public static DocumentEditorPage DocumentEditor
        {
            // Null whenever the current page is not a DocumentEditorPage, for example while the
            // thumbnail view is shown.
            get { return currentApplication._visualRootHelper.CurrentPage as DocumentEditorPage; }
        }

        public static PredefinedFormats CustomFormats
        {
            get { return currentApplication._customFormats; }
        }

        public static OpenDocumentMode InitialFocusMode
        {
            get { return currentApplication._initialFocusMode; }
            set { currentApplication._initialFocusMode = value; }
        }

		public static List<int> InitialFocusFieldIDs
		{
			get
			{
				return currentApplication.initialFocusFieldIDs;
			}
		}

        public static Style GetXamlStyle(string styleName)
        {
            return (Style)(currentApplication.Resources[styleName]);
        }

        public static Brush GetXamlBrush(string brushName)
        {
            return (Brush)(currentApplication.Resources[brushName]);
        }

		/// <summary>
		/// Shows the "no rule errors" notice only when the document has no errors and the caller
		/// did not ask to skip it. It calls createEditor directly, so unlike openDocumentEditor it
		/// keeps the existing _customFormats.
		/// </summary>
		public static void ShowDocumentAfterRuleCheck(VerificationDocument document, bool skipNoErrorsNotification = false)
        {
            if (!document.Errors.HasErrors && !skipNoErrorsNotification)
            {
                NotificationChildWindow childWindow = new NotificationChildWindow(StrRes.NoRuleErrors, 1000);
                childWindow.Show();
            }

            InitialFocusMode = OpenDocumentMode.FocusFirstField;

            currentApplication.createEditor(document);
        }   
     
        public static void ShowThumbnailViewAfterErrorCheck()
        {
            currentApplication.createThumbnailView();
        }

        /// <summary>
        /// Logs the exception, then on the dispatcher replaces the root grid and shows the error
        /// window; closing that window goes through errorWindowClosed, which ends the session and
        /// returns to the task page.
        /// </summary>
        public static void CloseEditorAfterException(Exception error, string message)
        {
            ApplicationLogger.WriteExceptionToLog(error);

            // Creating of an assert inside the catch block destroys the stack. That is why the code bellow is a bit strange.
            Dispatcher.BeginInvoke(() =>
            {
                currentApplication._visualRootHelper.CreateRootGrid();
                UnexpectedErrorChildWindow childWindow = new UnexpectedErrorChildWindow(StrRes.UnexpectedErrorTitle, message);
                childWindow.Closed += errorWindowClosed;
                childWindow.Show();
            });
        }

        /// <summary>
        /// The ID must be in DocumentControls, because the index from FindDocumentIndex is used
        /// without a check.
        /// </summary>
        public static void OpenDocumentEditor(int documentId)
        {
            int index = FindDocumentIndex(documentId);
            currentApplication.openDocumentEditor(DocumentControls[index].DocumentXml);
        }

        /// <summary>
        /// Null or empty input gives an empty string; otherwise it encodes the UTF-8 bytes, so "ab"
        /// (bytes 0x61 0x62) becomes "YWI=".
        /// </summary>
        public static string EncodeBase64String(string plainString)
        {
            if (string.IsNullOrEmpty(plainString))
                return string.Empty;

            byte[] bytes = System.Text.Encoding.UTF8.GetBytes(plainString);
            return System.Convert.ToBase64String(bytes);
        }

        #endregion Public Properties

        #region Private Properties

        /// <summary>
        /// Backing accessor for every static property and method here; it casts Application.Current
        /// on each call instead of caching the instance.
        /// </summary>
        private static App currentApplication
        {
            get
            {
                return (App)Application.Current;
            }
        }

        public static GeneralInformation GeneralInformation
        {
            get
            {
                return currentApplication._generalInformation;
            }
        }

        #endregion Private Properties 

        #region Event Handlers

        private void applicationStarted(object sender, StartupEventArgs e)
        {
            ApplicationLogger.WriteMessageToLog("Application started");

			string culture = (string)((ScriptObject)HtmlPage.Window).Invoke("gsGetAttribute", "curLanguage");
			// Sets both the UI culture and the formatting culture from the page language, so
			// resources and date or number formatting agree.
			Thread.CurrentThread.CurrentUICulture = new CultureInfo(culture);
			Thread.CurrentThread.CurrentCulture = new CultureInfo(culture);

			_userToken = (string)((ScriptObject)HtmlPage.Window).Invoke("gsGetAttribute", "token");
			// Without a token it leaves for the login page and returns early, so
			// _generalInformation stays null; applicationExiting relies on that null to skip
			// closing the session.
			if (string.IsNullOrEmpty(_userToken))
			{
				string url = XapFullPath + "Login.aspx";
				HtmlPage.Window.Navigate(new Uri(url));
				return;
			}
            else if (_userToken == "hash")
                _userToken = "";
			
			// Exposes GetUserInactivityPeriod and LogOff to page script under the name "activity".
			HtmlPage.RegisterScriptableObject("activity", this);

			_generalInformation = new GeneralInformation();

            // The client HTTP stack is registered for both schemes before the first server request
            // below, so the task request already uses it.
            if( _generalInformation.UseClientHttp )
            {
                WebRequest.RegisterPrefix("http://", WebRequestCreator.ClientHttp);
                WebRequest.RegisterPrefix("https://", WebRequestCreator.ClientHttp);
            }
            
            _currentUserSettings = UserSettings.LoadFromIsolatedStorage();   
            
            // Loading the task is asynchronous; startup continues in taskLoaded when TaskOpened
            // fires.
            ApplicationServerWrapper wrapper = new ApplicationServerWrapper();
            wrapper.TaskOpened += this.taskLoaded;
            wrapper.GetTask();
        }

        private void taskLoaded(object sender, EventArgs e)
        {
            // Registration reads GeneralInformation.SessionId, which only exists once startup has
            // passed the token check.
            registerOnBeforeUnload();
            ApplicationLogger.WriteMessageToLog("onbeforeunload registered.");

            string documentIdsString = (string)((ScriptObject)HtmlPage.Window).Invoke("gsGetAttribute", "dvDocumentIds");
            if (!string.IsNullOrEmpty(documentIdsString))
            {
                // The attribute holds underscore-separated IDs, so "12_15_20" becomes [12, 15,
                // 20]; int.Parse throws on any part that is not a number.
                string[] descriptors = documentIdsString.Split(new char[] { '_' });
                List<int> idsToPostprocess = new List<int>();
                foreach (string descriptor in descriptors)
                    idsToPostprocess.Add(int.Parse(descriptor));
                _visualRootHelper.CreateRootGrid();
                DataVerificationProcessor postprocessor = new DataVerificationProcessor(idsToPostprocess, true);
                // Success and failure share one handler, which always navigates back to the task,
                // so the outcome is not told apart here.
                postprocessor.Successed += new EventHandler(dataVerificationPostprocessed);
                postprocessor.Failed += new EventHandler(dataVerificationPostprocessed);
                postprocessor.Process();
            }
            else
            {
                // The ticket refresh timer is started only on this path, not while postprocessing.
                startUpdateTicketTimer();
                createThumbnailView();
            }
        }

        private void dataVerificationPostprocessed(object sender, EventArgs e)
        {
            HideWaitingWindow();

            // The exception can be thrown even if the postprocessing result is success. 
            // That's because we return to the thumbnail view and open another editor
            // before OnSuccessed or OnFailed are called.

            // Redirect to the first document to process
            NavigateToTask(GeneralInformation.BatchId);
        }

        private void openDocumentEditor(VerificationDocument document)
        {
            // A fresh PredefinedFormats is created each time an editor is opened from the document
            // list.
            _customFormats = new PredefinedFormats();
            createEditor(document);
        }   
     
        private void createEditor(VerificationDocument document)
        {
            _visualRootHelper.CreateRootGrid();
            hideWaitingWindow(); // Maybe we should have not acquired the image yet.

            // Unprocessed documents get their own page instead of the field editor.
            if (document.IsUnprocessed)
                _visualRootHelper.NavigateToPage(new UnprocessedDocumentPage(document));
            else
                _visualRootHelper.NavigateToPage(new DocumentEditorPage(document));
        }
     
        private void createThumbnailView()
        {
            // The image collection is created once and reused on every later return to the
            // thumbnail view.
            if (_pageImages == null)
                _pageImages = new PageImageCollection();

            _visualRootHelper.CreateRootGrid();
            _visualRootHelper.NavigateToPage(new ThumbnailPage());
            // The waiting window is opened after navigation, so it covers the new thumbnail page
            // while documents load.
            ShowWaitingWindow(StrRes.LoadingDocuments);
        }

        private void applicationExiting(object sender, EventArgs e)
        {                     
            // PageImages exists only after createThumbnailView has run.
            if (PageImages != null)
                PageImages.ResetDelayedShowingPicture();

            AppClosing = true;

            // Session can be closed with WCF or HTTP. Both processes simultaneously closes the session 
            // and that causes an exception. The session is closed with HTTP and the ticket is deleted 
            // because the script can't execute some WCF commands on the page unloading. It's ok 
            // because WCF uses data cashing and can revalidate ticket and refresh session.

            stopUpdateTicketTimer();
            // GeneralInformation is null when startup went to the login page, so there is no
            // session to close.
            if (GeneralInformation == null)
                return;
            string sessionPostData = "id=" + GeneralInformation.SessionId;
            // The session is closed through the page's runCloseSessionHandler function, and only
            // if the page defines it; the call passes "id=<SessionId>".
            ScriptObject closeSession = (ScriptObject)HtmlPage.Window.GetProperty("runCloseSessionHandler");
            if (closeSession is ScriptObject)
                closeSession.InvokeSelf(sessionPostData);
        }

        private void unhandledExceptionHappened(object sender, ApplicationUnhandledExceptionEventArgs e)
        {
			try
			{
                // Marking the exception handled comes first, so it also covers the early return
                // for layout cycle exceptions.
                e.Handled = true;
                // Layout cycle exception can be safely handled
                if (e.ExceptionObject is LayoutCycleException)
                    return;

                // Stops ticket refreshes before the error window leads to the session being
                // closed.
                stopUpdateTicketTimer();

                ApplicationLogger.WriteExceptionToLog(e.ExceptionObject);

                // Creating of an assert inside the catch block destroys the stack. That is why the code bellow is a bit strange.
                Dispatcher.BeginInvoke(() =>
                {
                    UnexpectedErrorChildWindow childWindow = new UnexpectedErrorChildWindow();
                    childWindow.Closed += errorWindowClosed;
                    childWindow.Show();
                });
			}
			catch (Exception error)
			{
				// If handling the error throws in turn, the failure is raised in the page as a
				// script error instead.
				Dispatcher.BeginInvoke(() => reportErrorToDom(error));
			}
		}

        /// <summary>
        /// Clears the leave-page prompt, asks the server to close the session, and lets
        /// sessionClosed navigate to the task page once that request completes.
        /// </summary>
        private static void errorWindowClosed(object sender, EventArgs e)
        {            
            ShouldConfirmCloseBrowser = false;

            AsyncApplicationServer wrapper = new AsyncApplicationServer();
            wrapper.SessionClosed += sessionClosed;
            wrapper.ExecuteCloseSession();
        }

        private static void sessionClosed(object sender, RequestCompletedEventArgs e)
        {                        
            HtmlPage.Window.Navigate(new Uri(GetPageUrl(NonLocalizedStrings.GetTaskPage)));
        }        

        private static void reportErrorToDom(Exception error)
        {
            try
            {
                string errorMessage = error.Message + error.StackTrace;
                // Double quotes become single quotes and CRLF becomes a literal \n, so the text
                // fits inside the double-quoted script string passed to Eval.
                errorMessage = errorMessage.Replace('\"', '\'').Replace("\r\n", "\\n");

                HtmlPage.Window.Eval("throw new Error(\"Unhandled error in Silverlight application: " + errorMessage + "\");");
            }
            catch { } // we hope that the app continues to operate normally
        }
        #endregion Event Handlers  

        #region WaitingWindow

        public static bool IsWaitingWindowShowing()
        {
            return currentApplication._waitingWindow != null;
        }

        public static void ShowWaitingWindow(string message)
        {
            currentApplication.showWaitingWindow(message);
        }

        public static void HideWaitingWindow()
        {
            currentApplication.hideWaitingWindow();
        }

        private void showWaitingWindow(string message)
        {
            // Any window already open is closed first, so only one waiting window is shown at a
            // time.
            hideWaitingWindow();
            _waitingWindow = new WaitingWindow(message);
            _waitingWindow.Show();
        }

        private void hideWaitingWindow()
        {
            if (_waitingWindow != null)
            {
                _waitingWindow.Close();
                _waitingWindow = null;
            }
        }

        #endregion WaitingWindow

        #region Public Static Methods

        public static List<DocumentControl> DocumentControls
        {
            get
            {
                return currentApplication._documentControls;
            }
        }

        public static List<DocumentControl> DeletedDocuments
        {
            get
            {
                return currentApplication._deletedDocuments;
            }
        }
        
        /// <summary>
        /// Returns -1 when no control has the ID.
        /// </summary>
        public static int FindDocumentIndex(int documentId)
        {
            return currentApplication.findDocumentIndex(documentId);
        }

        public static int FindAdjacentDocumentId(int documentId, bool searchForward)
        {
            return currentApplication.findAdjacentDocumentId(documentId, searchForward);
        }

        #endregion Public Static Methods

        #region Private Methods

        private int findDocumentIndex(int documentId)
        {
            for (int i = 0; i < _documentControls.Count; i++)
            {
                DocumentControl control = _documentControls[i];
                if (control.Id == documentId)
                    return i;
            }

            return -1;
        }

        /// <summary>
        /// Cycles through the list, wrapping at both ends, and returns the first document whose
        /// DocumentXml is null or whose editor is not forbidden. With IDs [10, 20, 30], searching
        /// forward from 30 wraps to index 0 and returns 10, and searching backward from 10 returns
        /// 30. If no other document qualifies, the input ID is returned.
        /// </summary>
        private int findAdjacentDocumentId(int documentId, bool searchForward)
        {
            int index = findDocumentIndex(documentId);
            int step = searchForward ? 1 : -1;
            // For an ID that is not in the list, starting at Count makes the forward scan begin at
            // index 0; backward, the index stays at -1 and the scan starts at the last element.
            if (index < 0 && searchForward)
                index = _documentControls.Count;
            int result = index + step;

            // The scan ends on reaching the starting index again, so the current document itself
            // is never examined; -1 and Count are wrap markers, and the next step turns them into
            // 0 or Count-1.
            while (result != index)
            {
                if (result < 0)
                    result = _documentControls.Count;
                else if(result >= _documentControls.Count)
                    result = -1;
                else
                {
                    DocumentControl control = _documentControls[result];
                    if (control.DocumentXml == null || !control.DocumentXml.IsDocumentEditorForbidden )
                        return control.Id;
                }

                result += step;
            }

            return documentId; // We do not want to add extra checks on every page so it is easier to check the value in every place it is used
        }
        #endregion Private Methods

        #region Close Browser Confirmation

        public static bool ShouldConfirmCloseBrowser
        {
            get
            {
                return currentApplication._shouldConfirmCloseBrowser;
            }
            set
            {
                currentApplication._shouldConfirmCloseBrowser = value;
            }
        }

        /// <summary>
        /// An empty string means the browser shows no prompt. Otherwise it returns the "changes
        /// lost" text when any document control, or the open editor, has unsaved changes. If
        /// nothing is changed it still returns the general unload prompt, and it does the same
        /// after any exception.
        /// </summary>
        [ScriptableMember]
        public string OnBeforeUnload()
        {
			try
			{
				ApplicationLogger.WriteMessageToLog("onbeforeunload in silverlight.");
				
				if (!_shouldConfirmCloseBrowser)
				{
					ApplicationLogger.WriteMessageToLog("The user should not confirm exit.");
					return string.Empty;
				}

                foreach (DocumentControl control in _documentControls)
                {
                    if (control.IsChanged)
                    {
                        ApplicationLogger.WriteMessageToLog("Document " + control.Id + " is changed.");
                        return StrRes.ChangesLost;
                    }
                }

                if (DocumentEditor != null && DocumentEditor.HasUnsavedChanges())
                    return StrRes.ChangesLost;

                ApplicationLogger.WriteMessageToLog("No changes.");
				return StrRes.UnloadPrompt;
			}
			catch (Exception error)
			{
				ApplicationLogger.WriteExceptionToLog(error);
				return StrRes.UnloadPrompt;
			}
        }

        /// <summary>
        /// User agents containing "Chrome/" get a variant with a fixed message. The script defines
        /// closeWelleLiaSession, which sends a synchronous GET to CloseSessionHandler.ashx next to
        /// the page URL, and adds a beforeunload listener that returns any non-empty OnBeforeUnload
        /// result as the prompt.
        /// </summary>
        private void registerOnBeforeUnload()
        {
			if (HtmlPage.BrowserInformation.UserAgent.IndexOf("Chrome/") != -1)
			{
				registerOnBeforeUnloadForChrome();
				return;
			}

            // For a session ID of 42 this gives "id=42", which the script appends after the '?' of
            // the handler URL.
            string sessionPostData = "id=" + GeneralInformation.SessionId;
            HtmlPage.RegisterScriptableObject(ScriptableObjectName, this);
            HtmlPage.Window.Eval(
				@"window.closeWelleLiaSession = function() {
					var url = document.URL;
					var index = url.lastIndexOf('/');
					var postRequest = new XMLHttpRequest();
					var requestUrl = url.substring(0, index + 1) + 'CloseSessionHandler.ashx?' + '" + sessionPostData + @"';
					postRequest.open('GET', requestUrl, false);
					postRequest.send();
				}

				if (window.addEventListener) {
					window.addEventListener('beforeunload', registerListeners, false);
				} else {
					window.onbeforeunload = registerListeners;
				}

				function registerListeners(e) {
					var silverlightPluginElement = document.getElementById('" + HtmlPage.Plugin.Id + @"');
					var result = silverlightPluginElement.Content." + ScriptableObjectName + @".OnBeforeUnload();
					if (result.length > 0) {
						if (e) {
							e.returnValue = result;
						}
						return result;
					}
				}");
        }

		private void registerOnBeforeUnloadForChrome()
		{
			string sessionPostData = "id=" + GeneralInformation.SessionId;
			// Backslashes are escaped first so the escapes added for quotes and line breaks are
			// not doubled; for example "It's" becomes "It\'s" inside the single-quoted script
			// literal. A null resource becomes an empty string.
			string abortedMessage = (StrRes.VerificationAborted ?? string.Empty).Replace("\\", "\\\\").Replace("'", "\\'").Replace("\r", "\\r").Replace("\n", "\\n");
			HtmlPage.RegisterScriptableObject(ScriptableObjectName, this);
            HtmlPage.Window.Eval(
				@"window.closeWelleLiaSession = function() {
					var url = document.URL;
					var index = url.lastIndexOf('/');
					var postRequest = new XMLHttpRequest();
					var requestUrl = url.substring(0, index + 1) + 'CloseSessionHandler.ashx?' + '" + sessionPostData + @"';
					postRequest.open('GET', requestUrl, false);
					postRequest.send();
				}

				if (window.addEventListener) {
					window.addEventListener('beforeunload', registerListeners, false);
				} else {
					window.onbeforeunload = registerListeners;
				}

				function registerListeners(e) {
					var silverlightPluginElement = document.getElementById('" + HtmlPage.Plugin.Id + @"');
					var result = silverlightPluginElement.Content." + ScriptableObjectName + @".OnBeforeUnload();
					if (result.length > 0) {
						result = '" + abortedMessage + @"';
						if (e) {
							e.returnValue = result;
						}
						return result;
					}
				}");
		}

        #endregion Close Browser Confirmation

        #region Ticket Update

        private void startUpdateTicketTimer()
        {
            // System.Threading.Timer calls back on a worker thread, which is why the tick handler
            // hands its work to the dispatcher.
            _updateTicketTimer = new System.Threading.Timer(updateTicketTimerTicked, null, TimeSpan.FromMinutes(TicketUpdatePeriodInMinutes), TimeSpan.FromMinutes(TicketUpdatePeriodInMinutes));
        }

        private void updateTicketTimerTicked(object state)
        {
            Dispatcher.BeginInvoke(() =>
            {
                AsyncApplicationServer wrapper = new AsyncApplicationServer();
                // Each tick creates a new server wrapper and starts a ticket update without
                // waiting for the result.
                wrapper.ExecuteUpdateTicket();
            }); // to make sure that the SilverLight application executes on the main thread
        }

        private void stopUpdateTicketTimer()
        {
            // The timer is null when startup took the postprocessing path or ended before the task
            // loaded.
            if (_updateTicketTimer != null)
                _updateTicketTimer.Dispose();
        }

        #endregion

        #region Navigation

        /// <summary>
        /// Only stored here; this code neither sets nor reads it.
        /// </summary>
        public static int LastDocumentId
        {
            get
            {
                return currentApplication._lastDocumentId;
            }

            set
            {
                currentApplication._lastDocumentId = value;
            }
        }

        public static void NavigateToBatchList(int stageType)
        {
            // Clears the leave-page prompt before leaving, as the other navigation helpers do.
            ShouldConfirmCloseBrowser = false;
            // You can't pass the stage type to batch list as it will be overriden 
            // by settings in user profile and can be wrong (for example, if user clicked "Go To" on 
            // uploading URL which is global setting for all clients).
            string urlToGo = NonLocalizedStrings.GetTaskPage + string.Format(NonLocalizedStrings.BatchStageQueryFormat, GeneralInformation.BatchId, stageType);
            HtmlPage.Window.Navigate(new Uri(GetPageUrl(urlToGo)));
        }

        public static void NavigateToTask(int batchId)
        {
            ShouldConfirmCloseBrowser = false;
            string urlToGo = NonLocalizedStrings.VerificationPage + string.Format(NonLocalizedStrings.TaskIdQueryFormat, batchId);
            HtmlPage.Window.Navigate(new Uri(GetPageUrl(urlToGo)));
        }

        public static void NavigateToDataVerification(int batchId, string docIds)
        {
            ShouldConfirmCloseBrowser = false;
            // The docIds string is put into the query format exactly as passed in.
            string urlToGo = NonLocalizedStrings.DataVerificationPage + string.Format(NonLocalizedStrings.TaskIdQueryFormat, batchId) + string.Format(NonLocalizedStrings.DocIdsQueryFormat, docIds);
            HtmlPage.Window.Navigate(new Uri(GetPageUrl(urlToGo)));
        }

        #endregion
    }
}
