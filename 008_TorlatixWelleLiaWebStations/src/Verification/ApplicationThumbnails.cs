/*
 * Holds the last verified document id and thumbnail page on the running App and leaves the
 * verification page for another screen. Both navigation methods turn off close confirmation first.
 * They then pick the target by form mode, by the client-user role or, for other roles, by
 * ShouldReturnToDocView, and GetPageUrl adds the user token.
 */
using System;
using System.Windows.Browser;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class App
	{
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

		public static ThumbnailPage LastThumbnailPage
		{
			get
			{
				return currentApplication._lastThumbnailPage;
			}
			set
			{
				currentApplication._lastThumbnailPage = value;
			}
		}

		public static void NavigateToBatchList(int stageType)
		{
			ShouldConfirmCloseBrowser = false;

			if (App.GeneralInformation.NeedEForm)
			{
				HtmlPage.Window.Navigate(new Uri(GetPageUrl(NonLocalizedStrings.EFormTaskPage), UriKind.Absolute));
			}
			else if (App.GeneralInformation.CurrentRole == RoleType.ClientUser)
			{
				// Client users return to the get-task page with the current batch id and the given
				// stage type in a query built from BatchStageQueryFormat.
				string parameters = string.Format(NonLocalizedStrings.BatchStageQueryFormat, App.GeneralInformation.BatchId, stageType);
				HtmlPage.Window.Navigate(new Uri(GetPageUrl(NonLocalizedStrings.GetTaskPage + parameters), UriKind.Absolute));
			}
			else
			{
				HtmlPage.Window.Navigate(new Uri(GetPageUrl(App.GeneralInformation.ShouldReturnToDocView ? NonLocalizedStrings.DocumentsPage : NonLocalizedStrings.QueueListPage), UriKind.Absolute));
			}
		}

		public static void NavigateToTask(int batchId)
		{
			ShouldConfirmCloseBrowser = false;

			if (App.GeneralInformation.NeedEForm)
			{
				HtmlPage.Window.Navigate(new Uri(GetPageUrl(NonLocalizedStrings.EFormTaskPage), UriKind.Absolute));
			}
			else if (App.GeneralInformation.CurrentRole == RoleType.ClientUser)
			{
				// batchId is used only here: client users open the verification page for that
				// task, and the other branches ignore it.
				string parameters = string.Format(NonLocalizedStrings.TaskIdQueryFormat, batchId);
				HtmlPage.Window.Navigate(new Uri(GetPageUrl(NonLocalizedStrings.VerificationPage + parameters), UriKind.Absolute));
			}
			else
			{
				HtmlPage.Window.Navigate(new Uri(GetPageUrl(App.GeneralInformation.ShouldReturnToDocView ? NonLocalizedStrings.DocumentsPage : NonLocalizedStrings.QueueListPage), UriKind.Absolute));
			}
		}
	}
}
