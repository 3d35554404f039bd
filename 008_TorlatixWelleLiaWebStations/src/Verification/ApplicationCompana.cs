/*
 * Handles the browser's leave-page prompt and keeps the server ticket fresh while a task is open.
 * A script injected into the page calls OnBeforeUnload on this object and shows a prompt when it
 * returns non-empty text, and ShouldConfirmCloseBrowser switches this off before deliberate
 * navigation. A thread pool timer periodically sends a ticket update through the UI dispatcher
 * until it is stopped on exit or on error.
 */
using System;
using System.Net.Browser;
using System.Windows;
using System.Windows.Browser;
using Torlatix.WelleLia.WebStations.TaskView;
using System.Threading;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class App : Application
	{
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

		#region Confirm close browser

		[ScriptableMember]
		public string OnBeforeUnload()
		{
			// An empty string means no prompt, because the injected handler acts only when the
			// result has length. Changed documents or unsaved editor work give the changes-lost
			// text, and otherwise the generic unload prompt is returned. An exception also yields
			// the generic prompt, so a failure still prompts.
			try
			{
				ApplicationLogger.WriteMessageToLog("onbeforeunload in silverlight.");
				if (!_shouldConfirmCloseBrowser)
				{
					ApplicationLogger.WriteMessageToLog("The user should not confirm exit.");
					return string.Empty;
				}

				foreach (DocumentControl documentControl in _documentControls)
				{
					if (documentControl.IsChanged)
					{
						ApplicationLogger.WriteMessageToLog("Document " + documentControl.Id + " is changed.");
						return StrRes.ChangesLost;
					}
				}

				if (DocumentEditor != null && DocumentEditor.HasUnsavedChanges())
				{
					return StrRes.ChangesLost;
				}

				ApplicationLogger.WriteMessageToLog("No changes.");

				return StrRes.UnloadPrompt;
			}
			catch (Exception exception)
			{
				ApplicationLogger.WriteExceptionToLog(exception);
				return StrRes.UnloadPrompt;
			}
		}

		private void registerOnBeforeUnload()
		{
			// Chrome is detected by the Chrome/ marker in the user agent and gets a variant that
			// replaces any prompt text with the verification-aborted message.
			if (HtmlPage.BrowserInformation.UserAgent.IndexOf("Chrome/") != -1)
			{
				registerOnBeforeUnloadForChrome();
				return;
			}

			// In the format string, {0} is the plugin element id, {1} is the scriptable object
			// name and {2} is the session id parameter, while doubled braces emit literal script
			// braces. The script also defines closeWelleLiaSession, a synchronous GET to
			// CloseSessionHandler.ashx beside the current page.
			string closeSessionParameters = "id=" + GeneralInformation.SessionId;

			// Registration under ScriptableObjectName is what lets the injected handler reach
			// OnBeforeUnload through the plugin's Content.
			HtmlPage.RegisterScriptableObject(ScriptableObjectName, this);

			HtmlPage.Window.Eval(
				string.Format(
					@"window.closeWelleLiaSession = function() {{
					var url = document.URL;
					var index = url.lastIndexOf('/');
					var postRequest = new XMLHttpRequest();
					var requestUrl = url.substring(0, index + 1) + 'CloseSessionHandler.ashx?' + '{2}';
					postRequest.open('GET', requestUrl, false);
					postRequest.send();
				}}

				if (window.addEventListener) {{
					window.addEventListener('beforeunload', registerListeners, false);
				}} else {{
					window.onbeforeunload = registerListeners;
				}}

				function registerListeners(e) {{
					var silverlightPluginElement = document.getElementById('{0}');
					var result = silverlightPluginElement.Content.{1}.OnBeforeUnload();
					if (result.length > 0) {{
						if (e) {{
							e.returnValue = result;
						}}
						return result;
					}}
				}}",
				HtmlPage.Plugin.Id,
				ScriptableObjectName,
				closeSessionParameters)
			);
		}

		private void registerOnBeforeUnloadForChrome()
		{
			// Uses the same script as registerOnBeforeUnload, except that the session parameter
			// moves to {3} and {2} holds the text that replaces any non-empty OnBeforeUnload
			// result.
			string closeSessionParameters = "id=" + GeneralInformation.SessionId;

			HtmlPage.RegisterScriptableObject(ScriptableObjectName, this);

			HtmlPage.Window.Eval(
				string.Format(
					@"window.closeWelleLiaSession = function() {{
					var url = document.URL;
					var index = url.lastIndexOf('/');
					var postRequest = new XMLHttpRequest();
					var requestUrl = url.substring(0, index + 1) + 'CloseSessionHandler.ashx?' + '{3}';
					postRequest.open('GET', requestUrl, false);
					postRequest.send();
				}}

				if (window.addEventListener) {{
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
				}}",
				HtmlPage.Plugin.Id,
				ScriptableObjectName,
				StrRes.VerificationAborted,
				closeSessionParameters)
			);
		}

		#endregion

		#region Update ticket

		private void startUpdateTicketTimer()
		{
			// The first tick comes after one period, and later ticks follow every
			// TicketUpdatePeriodInMinutes, which is 10 minutes.
			_updateTicketTimer = new Timer(updateTicketTimerTicked, null, TimeSpan.FromMinutes(TicketUpdatePeriodInMinutes), TimeSpan.FromMinutes(TicketUpdatePeriodInMinutes));
		}

		private void updateTicketTimerTicked(object state)
		{
			// Timer callbacks run on a thread pool thread, so the server call is queued to the UI
			// dispatcher.
			Dispatcher.BeginInvoke(
				delegate
				{
					AsyncApplicationServer appServer = new AsyncApplicationServer();
					appServer.ExecuteUpdateTicket();
				}
			);
		}

		private void stopUpdateTicketTimer()
		{
			// Null when no task was opened, for example when startup redirected to login.
			if (_updateTicketTimer != null)
			{
				_updateTicketTimer.Dispose();
			}
		}

		#endregion
	}
}
