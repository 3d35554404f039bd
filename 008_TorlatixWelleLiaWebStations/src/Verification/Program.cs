using System.Windows.Browser;
using Torlatix.WelleLia.WebStations.TaskView;
using System.Windows;
using System;
using System.Text;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class App : Application
	{
		/// <summary>
		/// Shows a short notice when the document has no rule errors, unless the caller asks to
		/// skip it, then opens the editor with focus on the first field.
		/// </summary>
		public static void ShowDocumentAfterRuleCheck(bool isDocumentUnprocessed, VerificationDocument document, UnprocessedVerificationDocument unprocessedDocument, bool skipNoErrorsNotification = false)
		{
			if (!document.Errors.HasErrors && !skipNoErrorsNotification)
			{
				NotificationChildWindow notifyWindow = new NotificationChildWindow(StrRes.NoRuleErrors, 1000);
				notifyWindow.Show();
			}

			InitialFocusMode = OpenDocumentMode.FocusFirstField;
			currentApplication.createEditor(isDocumentUnprocessed, document, unprocessedDocument);
		}

		public static void ShowThumbnailViewAfterErrorCheck()
		{
			currentApplication.createThumbnailView();
		}

		/// <summary>
		/// If some fatal error has occurred and we can't process it the editor shoud be closed.
		/// </summary>
		/// <param name="error">Cause of the error</param>
		/// <param name="message">Message for the user</param>
		public static void CloseEditorAfterException(Exception error, string message)
		{
			ApplicationLogger.WriteExceptionToLog(error);

			// Runs through the dispatcher so it can be called from any thread. Closing the window
			// closes the session and navigates away.
			Dispatcher.BeginInvoke(
				delegate
				{
					ControlTreeRoot.CreateRootGrid();

					UnexpectedErrorChildWindow errorWindow = new UnexpectedErrorChildWindow(StrRes.UnexpectedErrorTitle, message);
					errorWindow.Closed += errorWindowClosed;
					errorWindow.Show();
				}
			);
		}

		/// <summary>
		/// Opens document editor by specifed document id.
		/// </summary>
		/// <param name="documentId">Id of document inside the editor</param>
		public static void OpenDocumentEditor(int documentId)
		{	
			// An unknown id gives index -1, and indexing the list with it throws.
			int documentIndex = FindDocumentIndex(documentId);
			currentApplication.openDocumentEditor(false, DocumentControls[documentIndex].DocumentXml, null);
		}

		public static string EncodeBase64String(string plainString)
		{
			// Null and empty input both give an empty string rather than an exception.
			if (String.IsNullOrEmpty(plainString)) return string.Empty;

			byte[] plainTextBytes = Encoding.UTF8.GetBytes(plainString);
			return Convert.ToBase64String(plainTextBytes);
		}

		/// <summary>
		/// Opens the specified batch for data verification.
		/// </summary>
		/// <param name="taskId">Batch Id for verification.</param>
		public static void NavigateToDataVerification(int taskId)
		{
			ShouldConfirmCloseBrowser = false;

			HtmlPage.Window.Navigate(new Uri(GetPageUrl(NonLocalizedStrings.VerifyDataPage + "?taskId=" + taskId), UriKind.Absolute));
		}

		/// <summary>
		/// Casts Application.Current, so every static accessor here throws outside a running App,
		/// such as in the designer.
		/// </summary>
		private static App currentApplication
		{
			get
			{
				return (App)Current;
			}
		}

		public static GeneralInformation GeneralInformation
		{
			get
			{
				return currentApplication._generalInformation;
			}
		}
	}
}
