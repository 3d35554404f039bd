/*
 * Serves the e-form task page. Each request must pass the login, optional station and token
 * checks, then gets a fresh user token and must have a current e-form project, batch type and
 * definition, or it is redirected. An application server session is reopened on every load and
 * closed in Page_Unload. On the first load the current e-form processing stage decides which of
 * the Get, Create and Cancel buttons show. The button handlers create or cancel an e-form task, or
 * look up the current task and redirect to the verification page.
 */
using System;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class EFormTask : Page
	{
		protected override void InitializeCulture()
		{
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		protected void Page_Load(object sender, EventArgs e)
		{
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			Page.Error += Tools.Page_Error;

			if (!ApplicationServerWrapper.CheckUserId())
			{
				Response.Redirect(NonLocalizedResources.LoginEFormPagePath);
				return;
			}

			// Only when EnableCustomization equals "True" (in any case) does an empty
			// StationsAvailable send the user back to login.
			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase)
			    && string.IsNullOrEmpty(UserSettings.StationsAvailable))
			{
				Response.Redirect(NonLocalizedResources.LoginEFormPagePath);
				return;
			}

			if (!Tools.CheckToken(Request))
			{
				Response.Redirect(NonLocalizedResources.LoginEFormPagePath);
				return;
			}

			// The new token is stored only after the incoming token has passed the check, and
			// before any AddTokenToUrl call below.
			UserSettings.UserToken = Tools.GenerateUniqueUserToken();
			// A project id of 0 is rejected, but batch type and definition ids of 0 are accepted;
			// only negative values of those two redirect to project and template selection.
			if (UserSettings.CurrentEFormProjectId <= 0 || UserSettings.CurrentEFormBatchTypeId < 0 || UserSettings.CurrentEFormDefinitionId < 0)
			{
				Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectAndTemplatePageNoRedirect));
				return;
			}

			// Any session left from an earlier request is closed before a new one opens;
			// Page_Unload closes this one when the request ends.
			ApplicationServerWrapper.TryCloseLastOpenedSession();
			ApplicationServerWrapper.OpenSession(true);

			if (!Page.IsPostBack)
			{
				Title = string.Format(getLocalString("TitleFormat"), UserSettings.CurrentProjectName);
				OperatorNameLabel.Text = UserSettings.UserFullName;
				ProjectLabel.Text = UserSettings.CurrentProjectName;

				mainBody.Attributes["onload"] = "pageLoaded()";

				ProcessingStageType processingStage = ApplicationServerWrapper.GetCurrentEFormStage();

				// These stages have no task in progress, so only Create is offered and Get and
				// Cancel are hidden.
				if (processingStage == ProcessingStageType.Invalid || processingStage == ProcessingStageType.Processed || processingStage == ProcessingStageType.Exceptions)
				{
					Loader.Visible = false;
					GetTaskButton.Visible = false;
					CancelTaskButton.Visible = false;
					CurrentDefinitionLabel.Text = getLocalString("CurrentDefinitionPrompt") + " " + ApplicationServerWrapper.GetCurrentEFormDefinitionName();
				}
				else if (processingStage == ProcessingStageType.Verification)
				{
					// With getTask=true in the query, the Verification stage goes straight to the
					// task and then returns, whether or not a redirect took place.
					if (string.Equals(Request.QueryString["getTask"], true.ToString(), StringComparison.OrdinalIgnoreCase))
					{
						goToVerification();
						return;
					}

					Loader.Visible = false;
					CreateTaskButton.Visible = false;
					CancelTaskButton.Visible = false;
					CurrentDefinitionLabel.Text = getLocalString("CurrentDefinitionPrompt") + " " + ApplicationServerWrapper.GetCurrentEFormDefinitionName();
				}
				else
				{
					// Any other stage means a task is being generated or submitted, so only Cancel
					// stays visible, the waiting text depends on IsEFormVerified, and the body
					// onload starts the task timer instead of pageLoaded.
					WaitingLabel.Text = ApplicationServerWrapper.IsEFormVerified() ? getLocalString("SubmittingPrompt") : getLocalString("GeneratingPrompt");
					CurrentDefinition.Visible = false;
					GetTaskButton.Visible = false;
					CreateTaskButton.Visible = false;

					mainBody.Attributes["onload"] = "setTaskTimerOnPageLoad()";
				}
			}

			SelectProjectLink.NavigateUrl = Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectAndTemplatePageNoRedirect);

			// Falls back to "0" when UserIdleTimeout is absent from the app settings.
			mainBody.Attributes["userIdleTimeout"] = ConfigurationManager.AppSettings["UserIdleTimeout"] ?? "0";

			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
			{
				// If EFormTask.js exists in the application base directory, it replaces the
				// header: the header div is hidden and a script tag for that file is appended to
				// the body.
				var info = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
				if (info.GetFiles("EFormTask.js").Length > 0)
				{
					headerDiv.Visible = false;
					var source = new HtmlGenericControl("script");
					source.Attributes.Add("type", "text/javascript");
					source.Attributes.Add("src", "EFormTask.js");
					mainBody.Controls.Add(source);
				}
			}
		}

		protected void Page_Unload(object sender, EventArgs e)
		{
			ApplicationServerWrapper.CloseSession();
		}

		protected void ChangeButtonClicked(object sender, EventArgs e)
		{
			Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectAndTemplatePageNoRedirect));
		}

		protected void GetTaskButtonClicked(object sender, EventArgs e)
		{
			goToVerification();
		}

		protected void CreateTaskButtonClicked(object sender, EventArgs e)
		{
			ApplicationServerWrapper.CreateEForm();
			Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.EFormAutoTaskPagePath));
		}

		protected void CancelTaskButtonClicked(object sender, EventArgs e)
		{
			ApplicationServerWrapper.CancelCurrentEFormTask();
			Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.EFormTaskPagePath));
		}

		private void goToVerification()
		{
			int taskId = ApplicationServerWrapper.GetCurrentEFormTask();
			// Redirects only for a task id above 0; otherwise the call just returns and the
			// current page renders.
			if (taskId > 0)
				Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.VerifyPagePath + "?EForm=true&taskId=" + taskId.ToString(CultureInfo.InvariantCulture)));
		}

		private string getLocalString(string resourceKey)
		{
			return (string)GetLocalResourceObject(resourceKey);
		}
	}
}
