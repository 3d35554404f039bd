/*
 * Code-behind for the batch list page. Each request sets the user's language, then checks the
 * user, the request token, the project and the role, and redirects to the login or
 * project-selection page if any check fails. Once all checks pass it opens an application-server
 * session, and Page_Unload closes it. The filter and action handlers write filter values into
 * CurrentBatchDataSource parameters, reload the batch list and rebind BatchTable. updateButtons
 * shows or hides each action according to the role's permissions.
 */
using System;
using System.Configuration;
using System.Web.UI.WebControls;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class Batches : System.Web.UI.Page
	{
		protected override void InitializeCulture()
		{
			// The language is set before the base call so that culture-dependent resource lookups
			// on this page use it.
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}
		protected void Page_Load(object sender, EventArgs e)
		{
			Response.Cache.SetCacheability(System.Web.HttpCacheability.NoCache);
			Page.Error += Tools.Page_Error;
			if (!ApplicationServerWrapper.CheckUserId())
			{
				Response.Redirect(NonLocalizedResources.LoginPagePath);
				return;
			}
			// The setting is compared case-insensitively with "True"; a missing key gives null and
			// leaves customization off.
			if (string.Equals(System.Configuration.ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
			{
				if (string.IsNullOrEmpty(UserSettings.StationsAvailable))
				{
					Response.Redirect(NonLocalizedResources.LoginPagePath);
					return;
				}
			}

			// The incoming token is checked first, and only then replaced. Every link built later
			// in this method is made after the replacement.
			if (!Tools.CheckToken(Request))
			{
				Response.Redirect(NonLocalizedResources.LoginPagePath);
				return;
			}

			// regenerate user token
			UserSettings.UserToken = Tools.GenerateUniqueUserToken();
			// Short-circuit order matters: UserRole is tested for null before HasAnyPermission is
			// called. updateButtons relies on this check, because it uses UserRole without testing
			// it.
			if (UserSettings.CurrentProjectId <= 0 || UserSettings.UserRole == null || !ApplicationServerWrapper.CheckUserRole() || !UserSettings.UserRole.HasAnyPermission(RolePermissions.BatchListBrowsing))
			{
				Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectAndRolePageNoRedirect));
				return;
			}

			// Any earlier session is closed before OpenSession below, so this request's session is
			// the one Page_Unload closes.
			ApplicationServerWrapper.TryCloseLastOpenedSession();

			// We should add a link to javascript used for date input.
			System.Web.UI.HtmlControls.HtmlGenericControl includedScriptDatePicker = new System.Web.UI.HtmlControls.HtmlGenericControl("script");
			includedScriptDatePicker.Attributes.Add("type", "text/javascript");
			includedScriptDatePicker.Attributes.Add("src", GlobalResources.DatePickerJs);
			Header.Controls.Add(includedScriptDatePicker);

			// All preparations are finished, open server session
			ApplicationServerWrapper.OpenSession(false);

			Title = string.Format(getLocalString("TitleFormat"), UserSettings.CurrentProjectName);

			if (!IsPostBack)
			{
				OperatorNameLabel.Text = UserSettings.UserFullName;
				ProjectLabel.Text = UserSettings.CurrentProjectName;
				BatchListDataSource.UpdateBatches();
				// The same value is copied into filterType so the first query uses this default
				// filter before any Show click.
				FilterComboBox.SelectedValue = 6.ToString();
				CurrentBatchDataSource.SelectParameters["filterType"].DefaultValue = FilterComboBox.SelectedValue;
			}
			SelectProjectLink.NavigateUrl = Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectAndRolePageNoRedirect);
			QueueListLink.NavigateUrl = Tools.AddTokenToUrl(NonLocalizedResources.QueueListPagePath);

			updateButtons();
			// If the idle-timeout setting is absent, "0" is sent to the page.
			mainBody.Attributes["userIdleTimeout"] = System.Configuration.ConfigurationManager.AppSettings["UserIdleTimeout"] ?? "0";
			mainBody.Attributes["onload"] = "pageLoaded()";
			if (string.Equals(System.Configuration.ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
			{
				// GetFiles searches only the application root for an exact "Batches.js". When that
				// file exists, the built-in header is hidden and the script is appended to the
				// body.
				System.IO.DirectoryInfo dinfo = new System.IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
				//include Batches.js if exists
				if (dinfo.GetFiles("Batches.js").Length > 0)
				{
					headerDiv.Visible = false;
					System.Web.UI.HtmlControls.HtmlGenericControl includedScript = new System.Web.UI.HtmlControls.HtmlGenericControl("script");
					includedScript.Attributes.Add("type", "text/javascript");
					includedScript.Attributes.Add("src", "Batches.js");
					mainBody.Controls.Add(includedScript);
				}
			}
		}

		protected void Page_Unload(object sender, EventArgs e)
		{
			ApplicationServerWrapper.CloseSession();
		}

		/// <summary>
		/// This runs only for the header row and only when the grid is sorted. It marks the first
		/// column whose SortExpression matches the grid's, ignoring case. For example, if the grid
		/// is sorted descending by "Name", a column with SortExpression "name" gets the down arrow.
		/// </summary>
		protected void RowCreated(object sender, GridViewRowEventArgs e)
		{
			if (e.Row.RowType != DataControlRowType.Header)
				return;

			GridView currentGrid = (GridView)sender;
			if (string.IsNullOrEmpty(currentGrid.SortExpression))
				return;

			for (int i = 0; i < currentGrid.Columns.Count; ++i)
			{
				// Find column which is sorted.
				DataControlField currentColumn = currentGrid.Columns[i];
				if (!Tools.AreNoCaseEqual(currentColumn.SortExpression, currentGrid.SortExpression))
					continue;

				addSortTriangleToColumn(i, e.Row, currentGrid.SortDirection == SortDirection.Ascending);
				return;
			}
		}

		protected void RefreshButtonClicked(object sender, EventArgs e)
		{
			BatchListDataSource.UpdateBatches();
			BatchTable.DataBind();
		}

		protected void OpenBatch(object sender, CommandEventArgs e)
		{
			// int.Parse throws on a non-numeric argument. The batch id is stored in user settings
			// before the redirect, so the documents page can read it.
			UserSettings.CurrentBatchId = int.Parse(e.CommandArgument.ToString());
			Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.DocumentsPagePath));
		}

		protected void ShowButtonClicked(object sender, EventArgs e)
		{
			// Only the parameter for the selected filter is overwritten; the others keep their
			// earlier DefaultValue. A value that matches no case changes only filterType.
			var selectedFilter = (BatchFilterType)int.Parse(FilterComboBox.SelectedValue);
			switch (selectedFilter)
			{
				case BatchFilterType.BatchId:
					// Text that is not a number becomes 0. For example, "42" gives 42, while "12a"
					// or an empty box gives 0.
					CurrentBatchDataSource.SelectParameters["batchId"].DefaultValue = filterParameterToInt().ToString();
					break;
				case BatchFilterType.BatchTypeName:
					CurrentBatchDataSource.SelectParameters["batchTypeName"].DefaultValue = FilterParameter.Text ?? string.Empty;
					break;
				case BatchFilterType.DocumentId:
					CurrentBatchDataSource.SelectParameters["documentId"].DefaultValue = filterParameterToInt().ToString();
					break;
				case BatchFilterType.Name:
					CurrentBatchDataSource.SelectParameters["batchName"].DefaultValue = FilterParameter.Text ?? string.Empty;
					break;
				case BatchFilterType.StageType:
					CurrentBatchDataSource.SelectParameters["stageType"].DefaultValue = StageComboBox.SelectedValue;
					break;
				case BatchFilterType.CreationDate:
					CurrentBatchDataSource.SelectParameters["fromDate"].DefaultValue = FromTextBox.Text;
					CurrentBatchDataSource.SelectParameters["toDate"].DefaultValue = ToTextBox.Text;
					break;
			}
			CurrentBatchDataSource.SelectParameters["filterType"].DefaultValue = FilterComboBox.SelectedValue;
			// The batch list is reloaded before DataBind so the grid reads fresh data with the new
			// parameters.
			BatchListDataSource.UpdateBatches();
			BatchTable.DataBind();
		}

		/// <summary>
		/// This handler and the Priority, Exceptions and Stage handlers below only reload the list
		/// and rebind the grid.
		/// </summary>
		protected void PropertiesButtonClicked(object sender, EventArgs e)
		{
			BatchListDataSource.UpdateBatches();
			BatchTable.DataBind();
		}

		protected void PriorityButtonClicked(object sender, EventArgs e)
		{
			BatchListDataSource.UpdateBatches();
			BatchTable.DataBind();
		}

		protected void ExceptionsButtonClicked(object sender, EventArgs e)
		{
			BatchListDataSource.UpdateBatches();
			BatchTable.DataBind();
		}

		protected void StageButtonClicked(object sender, EventArgs e)
		{
			BatchListDataSource.UpdateBatches();
			BatchTable.DataBind();
		}

		protected void DeleteButtonClicked(object sender, EventArgs e)
		{
			foreach (GridViewRow row in BatchTable.Rows)
			{
				// Rows without the checkbox or the id element are skipped. The batch id is parsed
				// from the element's inner text. Each checked batch is deleted with its own call,
				// and the list is reloaded only once, after the loop.
				CheckBox checkBox = row.FindControl("isRowSelectedCheckBox") as CheckBox;
				System.Web.UI.HtmlControls.HtmlGenericControl batchIdHtml = row.FindControl("rowBatchId") as System.Web.UI.HtmlControls.HtmlGenericControl;
				if (checkBox == null || !checkBox.Checked || batchIdHtml == null)
					continue;

				int batchId = int.Parse(batchIdHtml.InnerText);
				ApplicationServerWrapper.DeleteBatch(batchId);
			}
			BatchListDataSource.UpdateBatches();
			BatchTable.DataBind();
		}

		private string getLocalString(string resourceKey)
		{
			return (string)GetLocalResourceObject(resourceKey);
		}

		private void addSortTriangleToColumn(int column, GridViewRow headerRow, bool isAscending)
		{
			Image sortImage = new Image();
			sortImage.ImageUrl = isAscending ? NonLocalizedResources.SortArrowUpImagePath : NonLocalizedResources.SortArrowDownImagePath;
			sortImage.AlternateText = isAscending ? GlobalResources.AscendingOrder : GlobalResources.DescendingOrder;
			headerRow.Cells[column].Controls.Add(sortImage);
		}

		/// <summary>
		/// Returns 0 for null, empty or non-integer text, so callers never see a parse exception.
		/// </summary>
		private int filterParameterToInt()
		{
			string parameter = FilterParameter.Text ?? string.Empty;
			if (string.IsNullOrEmpty(parameter))
				return 0;

			int value;
			if (int.TryParse(parameter, out value))
				return value;
			return 0;
		}

		private void updateButtons()
		{
			// Priority and delete need any of their permissions, while stage actions need all
			// TaskCreation permissions.
			bool canChangePriority = UserSettings.UserRole.HasAnyPermission(RolePermissions.PriorityChange);
			PriorityButton.Visible = canChangePriority;
			PrioritySeparator1.Visible = canChangePriority;
			PrioritySeparator2.Visible = canChangePriority;

			bool canChangeBatchStage = UserSettings.UserRole.HasAllPermissions(RolePermissions.TaskCreation);
			ExceptionsButton.Visible = canChangeBatchStage;
			StageButton.Visible = canChangeBatchStage;
			StageSeparator1.Visible = canChangeBatchStage;
			StageSeparator2.Visible = canChangeBatchStage;

			bool canDeleteBatch = UserSettings.UserRole.HasAnyPermission(RolePermissions.BatchCreation);
			DeleteButton.Visible = canDeleteBatch;
			// Delete separators appear only when both Delete and the stage buttons are visible.
			// For example, a role with BatchCreation but without TaskCreation shows Delete without
			// these separators.
			DeleteSeparator1.Visible = canDeleteBatch && canChangeBatchStage;
			DeleteSeparator2.Visible = canDeleteBatch && canChangeBatchStage;
		}
	}
}
