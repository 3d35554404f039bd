/*
 * Code-behind for the task list page, which shows either the tasks of the current queue or, with
 * postponed=true in the query, the user's postponed tasks. Page_Load checks login, the stations
 * setting, the request token and the project/role in turn, redirecting on the first failure, and
 * then issues a fresh token. It opens an application server session for this request that
 * Page_Unload closes. On the first load it restores the queue from the ids query parameter,
 * refreshes the task data and binds the grid to one of two data sources. Row commands and buttons
 * redirect to a verify page chosen by stage type.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.IO;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class Tasks : System.Web.UI.Page
	{
		#region Private fields

		/// <summary>
		/// Set on every request in Page_Load, which runs before postback event handlers, so those
		/// handlers see the same mode.
		/// </summary>
		private bool _areTasksPostponed;

		#endregion

		#region Overrides

		protected override void InitializeCulture()
		{
			// The user language is set before base.InitializeCulture so page resources load in
			// that culture.
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		#endregion

		#region Event handlers

		protected void Page_Load(object sender, EventArgs e)
		{
			// Set up browser cache properties
			Response.Cache.SetCacheability(HttpCacheability.NoCache);

			this.Page.Error += new EventHandler(Tools.Page_Error);

			// The comparison ignores case, so postponed=true and postponed=True both select the
			// postponed view.
			_areTasksPostponed = Tools.AreNoCaseEqual(Request.QueryString["postponed"], bool.TrueString);

			if (!ApplicationServerWrapper.CheckUserId())
			{
				Response.Redirect(NonLocalizedResources.LoginPagePath);
				return;
			}

            // Only when customization is enabled, a user with no StationsAvailable setting is sent
            // back to login.
            if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase) && string.IsNullOrEmpty(UserSettings.StationsAvailable))
            {
                Response.Redirect(NonLocalizedResources.LoginPagePath);
                return;
            }

            if (!Tools.CheckToken(Request))
            {
                Response.Redirect(NonLocalizedResources.LoginPagePath);
                return;
            }

            // The request token is checked above before the stored token is replaced here, so the
            // check sees the old value.
            UserSettings.UserToken = Tools.GenerateUniqueUserToken();

			
			if ((UserSettings.CurrentProjectId <= 0) ||
                (UserSettings.UserRole == null) ||
				!ApplicationServerWrapper.CheckUserRole())
			{
                Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectAndRolePageNoRedirect));
				return;
			}

			// Any session left open earlier is closed before a new one is opened, and the new one
			// is closed in Page_Unload.
			ApplicationServerWrapper.TryCloseLastOpenedSession();
			ApplicationServerWrapper.OpenSession(false);

			// Titles, labels and the data refresh run only on the first request; postbacks rely on
			// the grid's own state and on RefreshButtonClicked.
			if (!Page.IsPostBack)
			{
				if (!_areTasksPostponed)
				{
					tryRestoreQueue();
				}

				// задаем заголовок страницы и текст над таблицей
				string queueName = UserSettings.CurrentQueueName;
				// The queue name is cut at its first backslash, e.g. "Scan\Check" becomes "Scan".
				int separator = queueName.IndexOf('\\');
				if (separator >= 0)
				{
					queueName = queueName.Substring(0, separator);
				}

				if (_areTasksPostponed)
				{
					Title = getLocalString("PostponedTitle");
				}
				else
				{
					Title = string.Format(getLocalString("ExploredTitleFormat"), queueName);
				}

				OperatorNameLabel.Text = UserSettings.UserFullName;
				ProjectLabel.Text = UserSettings.CurrentProjectName;
				TasksHeader.Text = getLocalString(_areTasksPostponed ? "PostponedTasksHeader" : "TasksHeader");
				QueueNameLabel.Visible = !_areTasksPostponed;
				QueueNameLabel.Text = queueName;
				if (_areTasksPostponed)
				{
					PostponedTaskListAccessor.UpdateTasks();
					TaskTable.DataSourceID = PostponedTaskDataSource.ID;
					TaskTable.DataBind();
				}
				else
				{
					// Passing true also stores the task list in user settings, besides the
					// per-stage counts, before the grid binds.
					AvailableTaskListAccessor.UpdateTasks(true);
					TaskTable.DataSourceID = CurrentTaskDataSource.ID;
					TaskTable.DataBind();
				}
			}

			// управление отображением колонок
			TaskTable.Columns[1].Visible = !_areTasksPostponed;
			TaskTable.Columns[2].Visible = _areTasksPostponed;
			TaskTable.Columns[7].Visible = _areTasksPostponed || (UserSettings.CurrentQueueStageType == (int)ProcessingStageType.Manual);
			GetTaskButton.Visible = !_areTasksPostponed;

			// управление отображением ссылок
            SelectProjectLink.NavigateUrl = Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectAndRolePageNoRedirect);
            QueueListLink.NavigateUrl = Tools.AddTokenToUrl(NonLocalizedResources.QueueListPagePath);

            // Defaults to "0" when UserIdleTimeout is not configured.
            mainBody.Attributes["userIdleTimeout"] = ConfigurationManager.AppSettings["UserIdleTimeout"] ?? "0";
            mainBody.Attributes["onload"] = "pageLoaded()";

            if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
            {
                DirectoryInfo di = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
                // A Tasks.js file in the application base directory hides the standard header and
                // is loaded as a script at the end of the body.
                if (di.GetFiles("Tasks.js").Length > 0)
                {
                    headerDiv.Visible = false;
                    HtmlGenericControl joinerScriptStart = new HtmlGenericControl("script");
                    joinerScriptStart.Attributes.Add("type", "text/javascript");
                    joinerScriptStart.Attributes.Add("src", "Tasks.js");
                    mainBody.Controls.Add(joinerScriptStart);
                }
            }
		}

		protected void Page_Unload(object sender, EventArgs e)
		{
			ApplicationServerWrapper.CloseSession();
		}

		protected void GetTaskButtonClicked(object sender, EventArgs e)
		{
			// The get-task button is hidden in the postponed view, so this only runs for queue
			// tasks.
			Tools.ArgumentAssert(!_areTasksPostponed);

			// The task id is reset to 0 and no taskId goes into the URL, unlike in GetTask.
			UserSettings.CurrentTaskId = 0;
            if (UserSettings.CurrentQueueStageType == (int)ProcessingStageType.ManualDataEntry)
			{
                Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.VerifyDataPagePath));
			}
			else
			{
                Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.VerifyPagePath));
			}
		}

		protected void RowCreated(object sender, GridViewRowEventArgs e)
		{
			if (e.Row.RowType != DataControlRowType.Header) return;

			GridView taskGrid = (GridView)sender;
			// A header arrow is drawn only once the grid has been sorted; the column is found by a
			// case-insensitive match of sort expressions.
			if (string.IsNullOrEmpty(taskGrid.SortExpression)) return;
			for (int i = 0; i < taskGrid.Columns.Count; ++i)
			{
				DataControlField column = taskGrid.Columns[i];
				if (Tools.AreNoCaseEqual(column.SortExpression, taskGrid.SortExpression))
				{
					addSortTriangleToColumn(i, e.Row, taskGrid.SortDirection == SortDirection.Ascending);
					break;
				}
			}
		}

		protected void GetTask(object sender, CommandEventArgs e)
		{
			// A non-numeric command argument makes int.Parse throw.
			int taskId = int.Parse(e.CommandArgument.ToString());

			if (_areTasksPostponed)
			{
				UserSettings.CurrentTaskId = taskId;
				// The stage type is read from the server to choose the data entry page; a null
				// result goes to the verify page.
				var task = ApplicationServerWrapper.GetTaskProperties(taskId);
				if (task != null && task.StageType == (int)ProcessingStageType.ManualDataEntry)
				{
                    Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.VerifyDataPagePath + "?taskId=" + taskId.ToString()));
				}
				else
				{
                    Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.VerifyPagePath + "?taskId=" + taskId.ToString()));
				}
			}
			else
			{
				UserSettings.CurrentTaskId = taskId;
				TaskExt task = ApplicationServerWrapper.GetTaskProperties(taskId);
				if (task != null && task.StageType == (int)ProcessingStageType.ManualDataEntry)
				{
                    Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.VerifyDataPagePath + "?taskId=" + taskId.ToString()));
				}
				else
				{
                    Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.VerifyPagePath + "?taskId=" + taskId.ToString()));
				}
			}
		}

		protected void OpenBatch(object sender, CommandEventArgs e)
		{
			// A non-numeric argument throws before the batch id is stored.
			UserSettings.CurrentBatchId = int.Parse(e.CommandArgument.ToString());
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.DocumentsPagePath));
		}

		protected void RefreshButtonClicked(object sender, EventArgs e)
		{
			if (_areTasksPostponed)
			{
				PostponedTaskListAccessor.UpdateTasks();
			}
			else
			{
				AvailableTaskListAccessor.UpdateTasks(true);
			}

			// The grid rebinds after the accessor call, so it shows the freshly fetched data.
			TaskTable.DataBind();
		}

		#endregion

		#region Instance Methods

		private string getLocalString(string resourceKey)
		{
			return (string)GetLocalResourceObject(resourceKey);
		}


		private void addSortTriangleToColumn(int column, GridViewRow headerRow, bool isAscending)
		{
			Image image = new Image();
			image.ImageUrl = isAscending ? NonLocalizedResources.SortArrowUpImagePath : NonLocalizedResources.SortArrowDownImagePath;
			image.AlternateText = isAscending ? GlobalResources.AscendingOrder : GlobalResources.DescendingOrder;
			headerRow.Cells[column].Controls.Add(image);
		}

		private void tryRestoreQueue()
		{
			// restore queue info by parameter in query string
			string idsQueryParameter = Request.QueryString["ids"];
			if (string.IsNullOrEmpty(idsQueryParameter))
			{
				return;
			}
			int[] stageIds = QueueDescription.StringToStageIds(idsQueryParameter);
			if (stageIds == null || stageIds.Length == 0)
			{
				return;
			}
			// Only the first id decides the queue's type and name; if no stage matches it, the
			// type stays 0 and the name is AnyQueueName.
			int stageType = 0;
			string queueName = GlobalResources.AnyQueueName;
			// A null stage list is treated as empty.
			ProcessingStageExt[] stages = ApplicationServerWrapper.GetProcessingStagesEx() ?? new ProcessingStageExt[0];
			foreach (ProcessingStageExt stage in stages)
			{
				if (stage.Id == stageIds[0])
				{
					stageType = stage.Type;
					queueName = stage.Name;
					break;
				}
			}
			// The raw query string is stored, not the parsed ids.
			UserSettings.CurrentQueueStageIds = idsQueryParameter;
			UserSettings.CurrentQueueStageType = stageType;
			UserSettings.CurrentQueueName = queueName;
		}

		#endregion

	}
}
