/*
 * Starts the verification client in the browser, brings up the first screen and winds the session
 * down on exit or after an unrecoverable error. Startup reads the language and user token from
 * page script, then asks the server for the task through one of two server classes depending on
 * role. The completion handlers start the ticket timer and show the thumbnail view. Both errors
 * and normal exit lead to a session close, after which the browser goes to a page chosen by form
 * mode and role. A single waiting window is kept in a field and is replaced or closed through
 * static helpers.
 */
using System;
using System.Net.Browser;
using System.Windows;
using System.Windows.Browser;
using Torlatix.WelleLia.WebStations.TaskView;
using System.Net;
using System.Threading;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using System.Globalization;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class App : Application
	{
		public App()
		{
			AppClosing = false;

			Startup += applicationStarted;
			Exit += applicationExiting;
			UnhandledException += unhandledExceptionHappened;

			InitializeComponent();
		}

		/// <summary>
		/// Logs off the user.
		/// </summary>
		[ScriptableMember]
		public void LogOff()
		{
			// Turns off close confirmation first, so leaving for the login page does not raise the
			// unload prompt. Page script can call this because applicationStarted registers the
			// object under the name activity.
			ShouldConfirmCloseBrowser = false;

			HtmlPage.Window.Navigate(new Uri(XapFullPath + "Login.aspx" + (GeneralInformation.NeedEForm ? "?EForm=true" : ""), UriKind.Absolute));
		}

		[ScriptableMember]
		public int GetUserInactivityPeriod()
		{
			// Gives the whole minutes, truncated, since the last UserHasDoneSomething call or
			// since the App was created: 9.8 minutes gives 9.
			return (int)((DateTime.Now - _lastUserActivity).TotalMinutes);
		}

		public static void UserHasDoneSomething()
		{
			// Stamps the running App instance, which GetUserInactivityPeriod measures against.
			App currentApp = (App)Current;
			currentApp._lastUserActivity = DateTime.Now;
		}

		/// <summary>
		/// Parses the document cookie text, which is split on spaces and semicolons. The first
		/// entry starting with name= gives the value, and with a subName that value is split on
		/// &amp; to find subName=. Example: cookies a=1; T=x=5&amp;y=7 with name T and subName y
		/// return 7. An empty name returns the whole cookie string, an empty subName returns the
		/// whole value, and no match returns an empty string.
		/// </summary>
		public static string GetCookieValue(string name, string subName)
		{
			if (string.IsNullOrEmpty(HtmlPage.Document.Cookies))
			{
				return "";
			}
							
			if (String.IsNullOrEmpty(name))
			{
				return HtmlPage.Document.Cookies;
			}

			string[] cookies = HtmlPage.Document.Cookies.Split(new char[] { ' ', ';' }, StringSplitOptions.RemoveEmptyEntries);
			string subNameValue;
			foreach (string curCookie in cookies)
			{
				if (curCookie.StartsWith(name + "="))
				{
					subNameValue = curCookie.Substring(name.Length + 1);
					if (String.IsNullOrEmpty(subName))
					{
						return subNameValue;
					}
					string[] subElements = subNameValue.Split(new char[] { '&' }, StringSplitOptions.RemoveEmptyEntries);
					// If a matching cookie lacks subName, the search goes on with later cookies of
					// the same name.
					foreach (string curSubElement in subElements)
					{
						if (curSubElement.StartsWith(subName + "="))
						{
							return curSubElement.Substring(subName.Length + 1);
						}
					}
				}
			}
			return "";
		}

		public static bool IsNotDesigner()
		{
			// True only when the running Application is this App type.
			return Current is App;
		}

		#region Events handlers

		/// <summary>
		/// Called when the application has started.
		/// Initializes component, sets handler of exiting from application.
		/// </summary>
		private void applicationStarted(object sender, StartupEventArgs e)
		{
			ApplicationLogger.WriteMessageToLog("Application started");

			HtmlElement javapplet = HtmlPage.Document.Body;
			// The language and the token come from the hosting page's gsGetAttribute script
			// function, and the language name sets both the UI culture and the formatting culture
			// of this thread.
			string lang = (string)((ScriptObject)HtmlPage.Window).Invoke("gsGetAttribute", "curLanguage");
			Thread.CurrentThread.CurrentUICulture = new CultureInfo(lang);
			Thread.CurrentThread.CurrentCulture = new CultureInfo(lang);
			this._userToken = (string)((ScriptObject)HtmlPage.Window).Invoke("gsGetAttribute", "token");
			// Without a token the user is sent to login and startup stops here, so
			// GeneralInformation and the other state stay unset. In that case applicationExiting
			// returns early because GeneralInformation is null.
			if (string.IsNullOrEmpty(this._userToken))
			{
				string url = XapFullPath + "Login.aspx" + (GeneralInformation.NeedEForm? "?EForm=true" : "");
				HtmlPage.Window.Navigate(new Uri(url, UriKind.Absolute));
				return;
			}

			// A token equal to the literal hash is treated as no token and left empty, so
			// GetPageUrl adds no hash parameter.
			if (this._userToken == "hash")
			{
				this._userToken = "";
			}

			// Exposes this object to page script as activity, which makes LogOff and
			// GetUserInactivityPeriod callable there.
			HtmlPage.RegisterScriptableObject("activity", this);

			_generalInformation = new GeneralInformation();
			// Switching http and https to the client HTTP stack has to happen before the first
			// request below is created, because WebRequest picks its creator by prefix when a
			// request is created.
			if (_generalInformation.UseClientHttp)
			{
				WebRequest.RegisterPrefix("http://", WebRequestCreator.ClientHttp);
				WebRequest.RegisterPrefix("https://", WebRequestCreator.ClientHttp);
			}

			_currentUserSettings = UserSettings.LoadFromIsolatedStorage();

			_recentComments = new RecentComments();

			// Client users get the task through ApplicationServerWrapper, which ends in
			// taskLoaded. Every other role opens a verification task and ends in taskOpened, which
			// also installs the unload prompt.
			if (_generalInformation.CurrentRole == RoleType.ClientUser)
			{
				_generalInformation.InitializeForFrontOffice();

				ApplicationServerWrapper appServerWrapper = new ApplicationServerWrapper();
				appServerWrapper.TaskOpened += taskLoaded;
				appServerWrapper.GetTask();
			}
			else
			{
				AsyncApplicationServer appServer = new AsyncApplicationServer();
				appServer.TaskOpened += taskOpened;
				appServer.ExecuteOpenVerificationTask();
			}
		}

		private void taskLoaded(object sender, EventArgs e)
		{
			startUpdateTicketTimer();
			createThumbnailView();
		}

		private void taskOpened(object sender, RequestCompletedEventArgs e)
		{
			// On failure a bare root grid is built so the error window has a visual root. An
			// InvalidOperationException shows its own message, and any other error shows the
			// generic text. Closing the window closes the session and leaves the page.
			if (!e.IsSuccessful)
			{
				ControlTreeRoot.CreateRootGrid();

				string errorMessage = e.Error is InvalidOperationException ? e.Error.Message : StrRes.CannotOpenTask;
				UnexpectedErrorChildWindow errorWindow = new UnexpectedErrorChildWindow(StrRes.WebVerificationStation, errorMessage);
				errorWindow.Closed += errorWindowClosed;
				errorWindow.Show();

				return;
			}

			// Only a successful open installs the browser unload handler, so a failed start leaves
			// the page without a close prompt.
			registerOnBeforeUnload();
			ApplicationLogger.WriteMessageToLog("onbeforeunload registered.");

			startUpdateTicketTimer();
			createThumbnailView();
		}

		private void openDocumentEditor(bool isDocumentUnprocessed, VerificationDocument document, UnprocessedVerificationDocument unprocessedDocument)
		{
			// A fresh PredefinedFormats is created for every editor opened through this path.
			_customFormats = new PredefinedFormats();
			createEditor(isDocumentUnprocessed, document, unprocessedDocument);
		}

		private void createEditor(bool isDocumentUnprocessed, VerificationDocument document, UnprocessedVerificationDocument unprocessedDocument)
		{
			// The root grid is rebuilt before navigating, and the waiting window left by
			// createThumbnailView is closed. The page type is chosen by document.IsUnprocessed.
			_visualRootHelper.CreateRootGrid();
			hideWaitingWindow();

			if (document.IsUnprocessed)
			{
				_visualRootHelper.NavigateToPage(new UnprocessedDocumentPage(document));
			}
			else
			{
				_visualRootHelper.NavigateToPage(new DocumentEditorPage(document));
			}
		}

		private void createThumbnailView()
		{
			// The page image collection is created once and kept for later returns to the
			// thumbnails.
			if (_pageImages == null)
			{
				_pageImages = new PageImageCollection();
			}

			_visualRootHelper.CreateRootGrid();

			ThumbnailPage thumbnailPage = new ThumbnailPage();
			_visualRootHelper.NavigateToPage(thumbnailPage);
			if (GeneralInformation.NeedEForm)
			{
				// Only in form mode is the thumbnail page remembered in LastThumbnailPage.
				LastThumbnailPage = thumbnailPage;
			}

			// The waiting window stays up until other code hides it, for example createEditor.
			ShowWaitingWindow(StrRes.LoadingDocuments);
		}

		/// <summary>
		/// When the application is closed session should be closed too
		/// </summary>
		private void applicationExiting(object sender, EventArgs e)
		{
			// AppClosing is set before the session close request so other code can tell the exit
			// apart from normal work. PageImages exists only after createThumbnailView has run.
			if (PageImages != null)
			{
				PageImages.ResetDelayedShowingPicture();
			}
			AppClosing = true;
			stopUpdateTicketTimer();
			if (GeneralInformation == null)
			{
				return;
			}
			string closeSessionParameters = "id=" + GeneralInformation.SessionId;
			ScriptObject runCloseSessionHandler = (ScriptObject)HtmlPage.Window.GetProperty("runCloseSessionHandler");
			if (runCloseSessionHandler != null)
			{
				runCloseSessionHandler.InvokeSelf(closeSessionParameters);
			}
		}

		/// <summary>
		/// Shows window meesage in case of any unhandled exception.
		/// </summary>
		/// <param name="sender">Sender</param>
		/// <param name="e">Event arguments</param>
		private void unhandledExceptionHappened(object sender, ApplicationUnhandledExceptionEventArgs e)
		{
			// Any failure while handling the error falls through to reportErrorToDom, which raises
			// it in page script instead.
			try
			{
				// Marks the exception as handled to avoid default error messages.
				e.Handled = true;

				// Handler violates logging-off.
				if (e.ExceptionObject is LayoutCycleException)
					return;

				// Ticket refresh stops before the error window appears, and closing that window
				// then closes the session.
				stopUpdateTicketTimer();
				ApplicationLogger.WriteExceptionToLog(e.ExceptionObject);

				// The window is queued to the UI dispatcher rather than shown inside the handler.
				Dispatcher.BeginInvoke(delegate
					{
						UnexpectedErrorChildWindow errorWindow = new UnexpectedErrorChildWindow();
						errorWindow.Closed += errorWindowClosed;
						errorWindow.Show();
					});
			}
			catch (Exception ex)
			{
				Dispatcher.BeginInvoke(delegate { reportErrorToDom(ex); });
			}
		}

		/// <summary>
		/// Is called when the "Unexpected error" window is closed.
		/// </summary>
		/// <param name="sender">Sender</param>
		/// <param name="e">Event arguments</param>
		private static void errorWindowClosed(object sender, EventArgs e)
		{
			// Confirmation is turned off so the later navigation does not prompt. sessionClosed
			// runs when the close request completes.
			ShouldConfirmCloseBrowser = false;
			AsyncApplicationServer appServer = new AsyncApplicationServer();
			appServer.SessionClosed += sessionClosed;
			appServer.ExecuteCloseSession();
		}

		private static void sessionClosed(object sender, RequestCompletedEventArgs e)
		{
			// Navigation happens whatever the outcome of the close request: form mode goes to the
			// form task page, client users go to the get-task page, and other roles go to the
			// documents page or the queue list depending on ShouldReturnToDocView.
			if (GeneralInformation.NeedEForm)
			{
				HtmlPage.Window.Navigate(new Uri(GetPageUrl(NonLocalizedStrings.EFormTaskPage), UriKind.Absolute));
			}
			else if (GeneralInformation.CurrentRole == RoleType.ClientUser)
			{
				HtmlPage.Window.Navigate(new Uri(GetPageUrl(NonLocalizedStrings.GetTaskPage), UriKind.Absolute));
			}
			else
			{
				HtmlPage.Window.Navigate(new Uri(GetPageUrl(GeneralInformation.ShouldReturnToDocView ? NonLocalizedStrings.DocumentsPage : NonLocalizedStrings.QueueListPage), UriKind.Absolute));
			}
		}

		#endregion

		/// <summary>
		/// Uses HtmlPage for reporting about the exception to client.
		/// </summary>
		/// <param name="error">Any exception</param>
		private void reportErrorToDom(Exception error)
		{
			try
			{
				string errorMessage = error.Message + error.StackTrace;
				// Escaping keeps the text inside a double-quoted script string: backslashes are
				// doubled, double quotes become single quotes and CRLF becomes a \n escape. Errors
				// while reporting are swallowed so this path cannot raise again.
				errorMessage = errorMessage.Replace("\\", "\\\\").Replace('"', '\'').Replace("\r\n", "\\n");
				HtmlPage.Window.Eval("throw new Error(\"Unhandled error in Silverlight application: " + errorMessage + "\");");
			}
			catch
			{
			}
		}

		#region WaitingWindow

		public static bool IsWaitingWindowShowing()
		{
			// True while a window created by showWaitingWindow has not been hidden.
			return !object.ReferenceEquals(currentApplication._waitingWindow, null);
		}

		/// <summary>
		/// Shows waiting window and disables main screen.
		/// </summary>
		public static void ShowWaitingWindow(string message)
		{
			currentApplication.showWaitingWindow(message);
		}

		/// <summary>
		/// Hides waiting window and activates main screen.
		/// </summary>
		public static void HideWaitingWindow()
		{
			currentApplication.hideWaitingWindow();
		}

		/// <summary>
		/// Shows waiting window and disables main screen.
		/// </summary>
		private void showWaitingWindow(string message)
		{
			// Closing any previous window first keeps at most one waiting window open.
			hideWaitingWindow();
			_waitingWindow = new WaitingWindow(message);
			_waitingWindow.Show();
		}

		/// <summary>
		/// Hides waiting window and activates main screen.
		/// </summary>
		private void hideWaitingWindow()
		{
			if (_waitingWindow != null)
			{
				_waitingWindow.Close();
				_waitingWindow = null;
			}
		}

		#endregion
	}
}
