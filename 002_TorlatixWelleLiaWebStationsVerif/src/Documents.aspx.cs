/*
 * Code-behind for the page that lists the documents of the current batch. Page_Load runs a chain
 * of checks: user id, available stations when customization is on, request token, then project and
 * role with batch-browsing permission. It redirects on the first failure. Once past them it issues
 * a fresh user token, opens an application-server session that Page_Unload closes, and binds the
 * document grid on first load. Each *ButtonClicked handler reloads the document list, rebinds the
 * grid and recomputes toolbar visibility from the role's permissions. GetTask sends the user to
 * one of two verification pages by the task's stage type.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System;
	using System.Configuration;
	using System.IO;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.HtmlControls;
	using System.Web.UI.WebControls;

	public partial class Documents : Page {
		#region Overriden

		protected override void InitializeCulture() {
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		#endregion

		#region Event actions

		protected void Page_Load(object sender, EventArgs e) {
			// No caching, so every visit goes back to the server and passes through the checks
			// below.
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			this.Page.Error += Tools.Page_Error;
			if (!ApplicationServerWrapper.CheckUserId()) {
				Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
				return;
			}

			// With customization enabled, a user with no available stations is sent back to login.
			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], "true", StringComparison.OrdinalIgnoreCase) &&
				string.IsNullOrEmpty(UserSettings.StationsAvailable))
			{
				Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
				return;
			}

			if (!Tools.CheckToken(Request)) {
				Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
				return;
			}

			// Generated only after CheckToken has run, so the check above sees the token issued by
			// the previous request.
			UserSettings.UserToken = Tools.GenerateUniqueUserToken();

			// The null test on UserRole comes before HasAnyPermission, so a missing role redirects
			// instead of throwing. Passing this point also guarantees the non-null role that
			// updateButtons relies on.
			if (UserSettings.CurrentProjectId <= 0 || UserSettings.UserRole == null || !ApplicationServerWrapper.CheckUserRole() || !UserSettings.UserRole.HasAnyPermission(RolePermissions.BatchListBrowsing)) {
				Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectAndRolePageNoRedirect));
				return;
			}

			// Any earlier session is closed before a new one is opened. The session opened here is
			// closed in Page_Unload.
			ApplicationServerWrapper.TryCloseLastOpenedSession();
			ApplicationServerWrapper.OpenSession(false);
			var batchName = ApplicationServerWrapper.GetBatchName(UserSettings.CurrentBatchId);
			// The local "TitleFormat" resource receives the batch name as its {0} argument.
			Title = string.Format(this.getLocalString("TitleFormat"), batchName);
			// Labels and grid are filled only on the first request. Postbacks rebind in the button
			// handlers instead.
			if (!IsPostBack) {
				OperatorNameLabel.Text = UserSettings.UserFullName;
				ProjectLabel.Text = UserSettings.CurrentProjectName;
				BatchNameLabel.Text = batchName;
				DocumentListDataSource.UpdateDocuments();
				this.DocumentTable.DataBind();
			}
			// Links are rebuilt on every request so they carry the token through AddTokenToUrl.
			SelectProjectLink.NavigateUrl = Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectAndRolePageNoRedirect);
			BatchesPageLink.NavigateUrl = Tools.AddTokenToUrl(Resources.NonLocalizedResources.BatchesPagePath);
			this.updateButtons();
			// When UserIdleTimeout is not configured the attribute falls back to "0".
			this.mainBody.Attributes["userIdleTimeout"] = ConfigurationManager.AppSettings["UserIdleTimeout"] ?? "0";
			this.mainBody.Attributes["onload"] = "pageLoaded()";

			// If customization is on and a Documents.js file exists in the application base
			// directory, the header is hidden and that script is appended to the body.
			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], "true", StringComparison.OrdinalIgnoreCase)) {
				DirectoryInfo directoryInfo = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
				var jsFiles = directoryInfo.GetFiles("Documents.js");
				if (jsFiles.Length > 0) {
					this.headerDiv.Visible = false;
					HtmlGenericControl js = new HtmlGenericControl("script");
					js.Attributes.Add("type", "text/javascript");
					js.Attributes.Add("src", "Documents.js");
					this.mainBody.Controls.Add(js);
				}
			}
		}

		protected void Page_Unload(object sender, EventArgs e) {
			ApplicationServerWrapper.CloseSession();
		}

		/// <summary>
		/// Only the header row is handled, and only when the grid has a sort expression. The first
		/// column whose sort expression matches it, ignoring case, receives an up or down arrow.
		/// </summary>
		protected void RowCreated(object sender, GridViewRowEventArgs e) {
			if (e.Row.RowType != DataControlRowType.Header)
				return;
			GridView documentTable = (GridView)sender;
			if (string.IsNullOrEmpty(documentTable.SortExpression))
				return;

			for (int columnIndex = 0; columnIndex < documentTable.Columns.Count; columnIndex++) {
				DataControlField column = documentTable.Columns[columnIndex];
				if (Tools.AreNoCaseEqual(column.SortExpression, documentTable.SortExpression)) {
					this.addSortTriangleToColumn(columnIndex, e.Row, documentTable.SortDirection == SortDirection.Ascending);
					break;
				};
			}
		}

		protected void RefreshButtonClicked(object sender, EventArgs e) {
			DocumentListDataSource.UpdateDocuments();
			this.DocumentTable.DataBind();
			this.updateButtons();
		}

		/// <summary>
		/// The command argument must be a task id. An eFormsVerification stage goes to the data
		/// verification page and anything else, including a null task, goes to the ordinary verify
		/// page. For example, id 42 on a non-eForms stage yields the verify path plus
		/// "?fromDocView=true&amp;taskId=42".
		/// </summary>
		protected void GetTask(Object sender, CommandEventArgs e) {
			// int.Parse throws on a non-numeric argument. The id is stored in UserSettings before
			// the task is looked up.
			int id = int.Parse(e.CommandArgument.ToString());
			UserSettings.CurrentTaskId = id;
			var taskInfo = ApplicationServerWrapper.GetTaskProperties(id);
			if ((taskInfo != null) && (taskInfo.StageType == (int)Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.ProcessingStageType.eFormsVerification)) {
				Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.VerifyDataPagePath + "?fromDocView=true&taskId=" + id.ToString()));
			} else {
				Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.VerifyPagePath + "?fromDocView=true&taskId=" + id.ToString()));
			}
			return;
		}

		protected void PropertiesButtonClicked(object sender, EventArgs e) {
			DocumentListDataSource.UpdateDocuments();
			this.DocumentTable.DataBind();
			this.updateButtons();
		}

		protected void PriorityButtonClicked(object sender, EventArgs e) {
			DocumentListDataSource.UpdateDocuments();
			this.DocumentTable.DataBind();
			this.updateButtons();
		}

		protected void ExceptionsButtonClicked(object sender, EventArgs e) {
			DocumentListDataSource.UpdateDocuments();
			this.DocumentTable.DataBind();
			this.updateButtons();
		}

		protected void StageButtonClicked(object sender, EventArgs e) {
			DocumentListDataSource.UpdateDocuments();
			this.DocumentTable.DataBind();
			this.updateButtons();
		}

		/// <summary>
		/// Deletes every row whose selection checkbox is checked and whose rowDocumentId element is
		/// present, then refreshes the list the same way the other handlers do.
		/// </summary>
		protected void DeleteButtonClicked(object sender, EventArgs e) {
			foreach (GridViewRow documentRow in this.DocumentTable.Rows) {
				CheckBox documentSelectedCheckBox = documentRow.FindControl("isRowSelectedCheckBox") as CheckBox;
				HtmlGenericControl rowDocumentId = documentRow.FindControl("rowDocumentId") as HtmlGenericControl;
				if ((documentSelectedCheckBox != null) && documentSelectedCheckBox.Checked && (rowDocumentId != null)) {
					// The row's document id comes from the element's inner text, so that text must
					// be a plain integer or int.Parse throws.
					int documentId = int.Parse(rowDocumentId.InnerText);
					ApplicationServerWrapper.DeleteDocument(UserSettings.CurrentBatchId, documentId);
				}
			}

			DocumentListDataSource.UpdateDocuments();
			this.DocumentTable.DataBind();
			this.updateButtons();
		}

		#endregion

		#region Private methods

		private string getLocalString(string resourceKey) {
			return (string)this.GetLocalResourceObject(resourceKey);
		}

		/// <summary>
		/// Requires a non-null UserRole, which Page_Load ensures before any handler runs. Priority
		/// controls follow PriorityChange, exceptions and stage controls follow TaskCreation, and
		/// Delete follows BatchModification.
		/// </summary>
		private void updateButtons() {
			bool isBatchChangePriority = UserSettings.UserRole.HasAnyPermission(RolePermissions.PriorityChange);
			this.PriorityButton.Visible = isBatchChangePriority;
			this.PrioritySeparator1.Visible = isBatchChangePriority;
			this.PrioritySeparator2.Visible = isBatchChangePriority;
			bool isBatchChangeStage = UserSettings.UserRole.HasAnyPermission(RolePermissions.TaskCreation);
			this.ExceptionsButton.Visible = isBatchChangeStage;
			this.StageButton.Visible = isBatchChangeStage;
			this.StageSeparator1.Visible = isBatchChangeStage;
			this.StageSeparator2.Visible = isBatchChangeStage;
			bool isBatchModification = UserSettings.UserRole.HasAnyPermission(RolePermissions.BatchModification);
			this.DeleteButton.Visible = isBatchModification;
			// The delete separators need both permissions. A role with BatchModification but
			// without TaskCreation shows Delete with no separators.
			this.DeleteSeparator1.Visible = isBatchModification && isBatchChangeStage;
			this.DeleteSeparator2.Visible = isBatchModification && isBatchChangeStage;
		}

		/// <summary>
		/// Appends an up arrow for ascending and a down arrow for descending to the header cell at
		/// the given index, with localized alternate text.
		/// </summary>
		private void addSortTriangleToColumn(int column, GridViewRow headerRow, bool isAscending) {
			var sortTriangle = new Image();
			sortTriangle.ImageUrl = isAscending ? Resources.NonLocalizedResources.SortArrowUpImagePath : Resources.NonLocalizedResources.SortArrowDownImagePath;
			sortTriangle.AlternateText = isAscending ? Resources.GlobalResources.AscendingOrder : Resources.GlobalResources.DescendingOrder;
			headerRow.Cells[column].Controls.Add(sortTriangle);
		}
		#endregion
	}
}
