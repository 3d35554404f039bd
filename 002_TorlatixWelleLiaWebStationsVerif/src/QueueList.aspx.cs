/*
 * Main queue page of the verification station. Each load checks the user id, the stations when
 * customization is on, the token, and the selected project and role. Any failed check redirects to
 * login or to project selection. The page then opens a fresh application-server session, which
 * Page_Unload closes again, and a deferred task sends the user straight to verification. On first
 * load it reloads the task lists and fills the current-queue panel and the queue grid. Postback
 * handlers select, explore or refresh queues and toggle the grid, keeping their state in
 * UserSettings between requests.
 */
using System;
using System.Configuration;
using System.IO;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Summary description for queueList.
	/// </summary>
	public class QueueList : System.Web.UI.Page
	{
		protected System.Web.UI.HtmlControls.HtmlGenericControl mainBody;
		protected System.Web.UI.HtmlControls.HtmlForm mainForm;
		protected System.Web.UI.HtmlControls.HtmlGenericControl headerDiv;
		protected System.Web.UI.WebControls.Image Image1;
		protected System.Web.UI.WebControls.Literal ProjectLabel;
		protected System.Web.UI.WebControls.Literal OperatorNameLabel;
		protected System.Web.UI.WebControls.Image Image2;
		protected System.Web.UI.WebControls.HyperLink SelectProjectLink;
		protected System.Web.UI.WebControls.HyperLink HyperLink1;
		protected System.Web.UI.WebControls.HyperLink HyperLink2;
		protected System.Web.UI.WebControls.LinkButton GoToPostponedButton;
		protected System.Web.UI.WebControls.Button GetTaskButton;
		protected System.Web.UI.WebControls.LinkButton ShowTableButton;
		protected System.Web.UI.WebControls.Image ExpandImage;
		protected System.Web.UI.WebControls.Image CurrentQueueIcon;
		protected System.Web.UI.WebControls.Literal CurrentQueueNameLabel;
		protected System.Web.UI.WebControls.Literal CurrentQueueTaskCountLabel;
		protected System.Web.UI.WebControls.Literal CurrentQueuePersonalTaskCountLabel;
		protected System.Web.UI.WebControls.Image CurrentQueuePriorityIcon;
		protected System.Web.UI.HtmlControls.HtmlGenericControl QueueTableDiv;
		protected System.Web.UI.WebControls.GridView QueueTable;
		protected System.Web.UI.WebControls.HyperLink GoToBatchesLink;
		protected System.Web.UI.WebControls.ObjectDataSource QueueDataSource;

		protected override void InitializeCulture()
		{
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		protected void Page_Load(object sender, System.EventArgs e)
		{
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			Page.Error += Tools.Page_Error;

			if (!ApplicationServerWrapper.CheckUserId())
			{
				Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
				return;
			}
			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], Boolean.TrueString, StringComparison.OrdinalIgnoreCase) && 
			    string.IsNullOrEmpty(UserSettings.StationsAvailable))
			{
				Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
				return;
			}
			if (!Tools.CheckToken(Request))
			{
				Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
				return;
			}

			UserSettings.UserToken = Tools.GenerateUniqueUserToken();
			// Each request needs a positive project id, a role, and server confirmation of that
			// role. Otherwise the user picks them again, without auto-redirect.
			if (UserSettings.CurrentProjectId <= 0 || UserSettings.UserRole == null || !ApplicationServerWrapper.CheckUserRole())
			{
				Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectAndRolePageNoRedirect));
				return;
			}

			// Any session left open by an earlier request is closed before the new one opens.
			ApplicationServerWrapper.TryCloseLastOpenedSession();
			ApplicationServerWrapper.OpenSession(false);

			// A deferred task takes precedence over the queue view: the current task id is reset
			// to 0 and the user goes to the verify page.
			if (UserSettings.DeferredTaskId > 0)
			{
				UserSettings.CurrentTaskId = 0;
				Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.VerifyPagePath));
				return;
			}

			if (!Page.IsPostBack)
			{
				// The project name fills {0} of the local TitleFormat resource.
				this.Title = string.Format(getLocalString("TitleFormat"), UserSettings.CurrentProjectName);
				OperatorNameLabel.Text = UserSettings.UserFullName;
				ProjectLabel.Text = UserSettings.CurrentProjectName;
				// Stage ids are refreshed and batch-type properties cleared before the task lists
				// reload, so the update calls that follow read the lists just loaded.
				ApplicationServerWrapper.UpdateCurrentQueueStageIds();
				UserSettings.BatchTypesProperties = null;
				AvailableTaskListAccessor.UpdateTasks(false);
				PostponedTaskListAccessor.UpdateTasks();
				updatePostponedLink();
				updateCurrentQueue();
				updateQueueTable();
			}

			// These steps run on every request, postbacks included. IsQueueListShown is stored as
			// an int, and any value above 0 means the table is shown.
			GoToBatchesLink.Visible = UserSettings.UserRole.HasAnyPermission(RolePermissions.BatchListBrowsing);
			bool isQueueListShown = UserSettings.IsQueueListShown > 0;
			ExpandImage.ImageUrl = isQueueListShown ? Resources.NonLocalizedResources.CollapseTriangleImagePath : Resources.NonLocalizedResources.ExpandTriangleImagePath;
			QueueTableDiv.Visible = isQueueListShown;
			SelectProjectLink.NavigateUrl = Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectAndRolePageNoRedirect);
			GoToBatchesLink.NavigateUrl = Tools.AddTokenToUrl(Resources.NonLocalizedResources.BatchesPagePath);

			mainBody.Attributes["userIdleTimeout"] = ConfigurationManager.AppSettings["UserIdleTimeout"] ?? "0";
			mainBody.Attributes["onload"] = "pageLoaded()";

			// With customization on and QueueList.js present, the built-in header is hidden and
			// the script is appended to the body.
			if (string.Equals(System.Configuration.ConfigurationManager.AppSettings["EnableCustomization"], Boolean.TrueString, StringComparison.OrdinalIgnoreCase))
			{
				DirectoryInfo customizationDirectory = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);

				if (customizationDirectory.GetFiles("QueueList.js").Length > 0)
				{
					headerDiv.Visible = false;

					HtmlGenericControl scriptInclude = new HtmlGenericControl("script");
					scriptInclude.Attributes.Add("type", "text/javascript");
					scriptInclude.Attributes.Add("src", "QueueList.js");
					mainBody.Controls.Add(scriptInclude);
				}
			}
		}

		/// <summary>
		/// Closes the session opened in Page_Load.
		/// </summary>
		protected void Page_Unload(object sender, System.EventArgs e)
		{
			ApplicationServerWrapper.CloseSession();
		}

		/// <summary>
		/// A data row whose stage-id string matches the current queue gets the selected CSS class.
		/// The header row gets a sort arrow in the first column whose SortExpression matches the
		/// grid's, compared without regard to case.
		/// </summary>
		protected void RowCreated(object sender, GridViewRowEventArgs e)
		{
			if (e.Row.RowType == DataControlRowType.DataRow)
			{
				QueueProperties queueProperties = e.Row.DataItem as QueueProperties;
				if (queueProperties != null && queueProperties.StageIdsString == UserSettings.CurrentQueueStageIds)
					e.Row.CssClass = "queue_SelectedRowClass";
			}
			else if (e.Row.RowType == DataControlRowType.Header)
			{
				GridView gridView = (GridView)sender;
				// An unsorted grid gets no arrow.
				if (string.IsNullOrEmpty(gridView.SortExpression))
					return;

				for (int i = 0; i < gridView.Columns.Count; ++i)
				{
					DataControlField header = gridView.Columns[i];
					if (Tools.AreNoCaseEqual(header.SortExpression, gridView.SortExpression))
					{
						addSortTriangleToColumn(i, e.Row, gridView.SortDirection == SortDirection.Ascending);
						break;
					}
				}
			}
		}

		protected void GoToPostponedButtonClicked(object sender, System.EventArgs e)
		{
			Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.PostponedTasksPagePath));
		}

		/// <summary>
		/// The current task id is reset. Stage type 400 goes to the data verification page, and
		/// every other type goes to the verify page.
		/// </summary>
		protected void GetTaskButtonClicked(object sender, System.EventArgs e)
		{
			UserSettings.CurrentTaskId = 0;
			if (UserSettings.CurrentQueueStageType == 400)
				Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.VerifyDataPagePath));
			else
				Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.VerifyPagePath));
		}

		/// <summary>
		/// Repeats the first-load reload without updating stage ids, clearing batch-type properties
		/// before the task lists reload.
		/// </summary>
		protected void RefreshButtonClicked(object sender, System.EventArgs e)
		{
			UserSettings.BatchTypesProperties = null;
			AvailableTaskListAccessor.UpdateTasks(false);
			PostponedTaskListAccessor.UpdateTasks();
			updatePostponedLink();
			updateCurrentQueue();
			updateQueueTable();
		}

		/// <summary>
		/// Page_Load has already applied the old flag, so the controls are set here from the
		/// flipped value. For example, a stored 1 becomes 0, the expand image shows and the table
		/// hides.
		/// </summary>
		protected void ShowTableButtonClicked(object sender, System.EventArgs e)
		{
			bool isQueueListShown = UserSettings.IsQueueListShown > 0;
			UserSettings.IsQueueListShown = isQueueListShown ? 0 : 1;
			ExpandImage.ImageUrl = !isQueueListShown ? Resources.NonLocalizedResources.CollapseTriangleImagePath : Resources.NonLocalizedResources.ExpandTriangleImagePath;
			QueueTableDiv.Visible = !isQueueListShown;
		}

		protected void ExploreButtonClicked(object sender, System.Web.UI.WebControls.CommandEventArgs e)
		{
			// A stage-id argument of exactly "0" is stored and passed on as "_0".
			string stageIds = e.CommandArgument.ToString();	
			if (stageIds == "0")
				stageIds = "_0";
			UserSettings.CurrentQueueStageIds = stageIds;	
			// CommandName has the form "<stage type>_<queue name>" and is split at the first
			// underscore, so "5_Main" gives type 5 and name "Main". int.Parse throws if the part
			// before the underscore is not a number.
			int index = e.CommandName.IndexOf('_');
			UserSettings.CurrentQueueStageType = int.Parse(e.CommandName.Substring(0, index));
			UserSettings.CurrentQueueName = e.CommandName.Substring(index + 1);
			Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.ExploredTasksPagePath + "&ids=" + stageIds));
		}

		/// <summary>
		/// CommandName carries only the stage type and CommandArgument the stage ids. The queue
		/// name comes from the clicked link's text, and then the panel and grid are redrawn for the
		/// new selection.
		/// </summary>
		protected void SelectQueue(object sender, CommandEventArgs e)
		{
			UserSettings.CurrentQueueStageIds = e.CommandArgument.ToString();	
			UserSettings.CurrentQueueStageType = int.Parse(e.CommandName);
			UserSettings.CurrentTaskId = 0;
			UserSettings.CurrentQueueName =	((LinkButton)sender).Text;
			updateCurrentQueue();
			updateQueueTable();
		}

		private string getLocalString(string resourceKey)
		{
			return (string)GetLocalResourceObject(resourceKey);
		}

		/// <summary>
		/// The link is hidden when no postponed tasks remain, and the count fills {0} of the local
		/// GoToPostponedFormat resource.
		/// </summary>
		private void updatePostponedLink()
		{
			int postponedTaskCount = PostponedTaskListAccessor.GetTaskCount(true);
			GoToPostponedButton.Visible = postponedTaskCount > 0;
			GoToPostponedButton.Text = string.Format(getLocalString("GoToPostponedFormat"), postponedTaskCount);
		}

		/// <summary>
		/// Fills the current-queue panel from the stored stage ids. Get Task is enabled only when
		/// the queue has tasks, and each icon is hidden when its lookup returns an empty URL.
		/// </summary>
		private void updateCurrentQueue()
		{
			int[] stageIds = QueueDescription.StringToStageIds(UserSettings.CurrentQueueStageIds);
			int taskCount =AvailableTaskListAccessor.GetTaskCount(stageIds);
			GetTaskButton.Enabled = taskCount > 0;
			string queueName = UserSettings.CurrentQueueName;
			// Only the text before the first backslash is shown, so "Invoices\Scan" is displayed
			// as "Invoices".
			int separatorIndex = queueName.IndexOf('\\');
			if (separatorIndex >= 0)
				queueName = queueName.Substring(0, separatorIndex);
			string stageIconUrl = getStageIconUrl(UserSettings.CurrentQueueStageType);
			CurrentQueueIcon.Visible = !string.IsNullOrEmpty(stageIconUrl);
			CurrentQueueIcon.ImageUrl = stageIconUrl;
			CurrentQueueIcon.AlternateText = queueName;
			CurrentQueueNameLabel.Text = queueName;
			CurrentQueueTaskCountLabel.Text = taskCount.ToString();
			CurrentQueuePersonalTaskCountLabel.Text = AvailableTaskListAccessor.GetPersonalTaskCount(stageIds).ToString();
			string priorityIconUrl = getPriorityIconUrl(AvailableTaskListAccessor.GetMaxTaskPriority(QueueDescription.StringToStageIds(UserSettings.CurrentQueueStageIds)));
			CurrentQueuePriorityIcon.Visible = !string.IsNullOrEmpty(priorityIconUrl);
			CurrentQueuePriorityIcon.ImageUrl = priorityIconUrl;
		}

		private void updateQueueTable()
		{
			QueueTable.DataBind();
		}

		/// <summary>
		/// Stage types other than the six listed give an empty string, which hides the icon.
		/// </summary>
		private string getStageIconUrl(int stageType)
		{
			switch ((ProcessingStageType)stageType)
			{
				case ProcessingStageType.DocumentAssembly: return @"~/Images/DocumentAssemblyStage.png";
				case ProcessingStageType.DataVerification: return @"~/Images/DataVerificationStage.png";
				case ProcessingStageType.Verification: return @"~/Images/VerificationStage.png";
				case ProcessingStageType.BatchIntegrity: return @"~/Images/BatchIntegrityStage.png";
				case ProcessingStageType.ExportConfirmation: return @"~/Images/ExportConfirmationStage.png";
				case ProcessingStageType.Exceptions: return @"~/Images/ExceptionsStage.png";
			}
			return string.Empty;
		}

		/// <summary>
		/// Any priority not listed gives an empty string, so no priority icon is shown.
		/// </summary>
		private string getPriorityIconUrl(TaskPriority priority)
		{
			switch (priority)
			{
				case TaskPriority.Lowest: return @"~/Images/PriorityLowest.png";
				case TaskPriority.Low: return @"~/Images/PriorityLow.png";
				case TaskPriority.High: return @"~/Images/PriorityHigh.png";
				case TaskPriority.Highest: return @"~/Images/PriorityHighest.png";
			}
			return string.Empty;
		}

		/// <summary>
		/// Ascending order gets the up arrow and descending the down arrow, each with localized
		/// alternate text.
		/// </summary>
		private void addSortTriangleToColumn(int column, GridViewRow headerRow, bool isAscending)
		{
			Image sortImage = new Image();
			sortImage.ImageUrl = isAscending ? Resources.NonLocalizedResources.SortArrowUpImagePath : Resources.NonLocalizedResources.SortArrowDownImagePath;
			sortImage.AlternateText = isAscending ? Resources.GlobalResources.AscendingOrder : Resources.GlobalResources.DescendingOrder;
			headerRow.Cells[column].Controls.Add(sortImage);
		}
	}
}
