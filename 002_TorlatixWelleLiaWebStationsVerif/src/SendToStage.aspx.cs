namespace Torlatix.WelleLia.WebStations.Verification
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using System.Threading;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.HtmlControls;
	using System.Web.UI.WebControls;
	using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

	/// <summary>
	/// Page for the 'Send to stage' dialog.
	/// </summary>
	public class SendToStage : System.Web.UI.Page
	{
		/// <summary>
		/// Gets or sets UI element that show the list of available stages for sent a task.
		/// </summary>
		protected ListBox StageListBox;

		/// <summary>
		/// Gets or sets UI element that show the list of available users that could get the task.
		/// </summary>
		protected DropDownList UserList;

		/// <summary>
		/// Gets or sets UI element that show the list of available priorities.
		/// </summary>
		protected DropDownList PriorityList;

		/// <summary>
		/// Gets or sets UI element that set a comment for the task.
		/// </summary>
		protected TextBox CommentTextBox;

		/// <summary>
		/// Gets or sets UI element that process a click on the 'Ok' button.
		/// </summary>
		protected Button OkButton;

		/// <summary>
		/// Prepares current page.
		/// </summary>
		protected override void InitializeCulture()
		{
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		/// <summary>
		/// Initializes the input data and UI elements of the page.
		/// </summary>
		/// <param name="sender">The event sender.</param>
		/// <param name="e">The event arguments.</param>
		protected void Page_Load(object sender, EventArgs e)
		{
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			Page.Error += Tools.Page_Error;
			ApplicationServerWrapper.OpenSession(false);
			Title = Resources.GlobalResources.SendToStageTitle;

			if (!Page.IsPostBack)
			{
				this.PriorityList.SelectedValue = "0";
				this.fillStageListBox();
				this.fillUserList();
				this.updateControlsState();
			}
		}

		/// <summary>
		/// Close session with Application Server when page is unloading.
		/// </summary>
		/// <param name="sender">The event sender.</param>
		/// <param name="e">The event arguments.</param>
		protected void Page_Unload(object sender, EventArgs e)
		{
			ApplicationServerWrapper.CloseSession();
		}

		/// <summary>
		/// Returns the user to the page from which the call came.
		/// </summary>
		/// <param name="sender">The event sender.</param>
		/// <param name="e">The event arguments.</param>
		protected void OkButtonClicked(object sender, EventArgs e)
		{
			RecentComments.AddRecentComment(this.CommentTextBox.Text);
			if (this.sendToStage())
			{
				Thread.Sleep(200);
				this.addLoadScript("closeByOk");
			}
		}

		/// <summary>
		/// Returns the user to the page from which the call came.
		/// </summary>
		/// <param name="sender">The event sender.</param>
		/// <param name="e">The event arguments.</param>
		protected void CancelButtonClicked(object sender, EventArgs e)
		{
			this.addLoadScript("closeByCancel");
		}

		/// <summary>
		/// Sends the task to the selected stage.
		/// </summary>
		/// <returns><c>true</c> if sended successful.</returns>
		private bool sendToStage()
		{
			int batchId = 0;
			if (Tools.AreNoCaseEqual(this.Request.QueryString["type"], "batch"))
			{
				batchId = int.Parse(this.Request.QueryString["ids"]);
			}
			else
			{
				batchId = UserSettings.CurrentBatchId;
			}

			int batchTypeId = ApplicationServerWrapper.GetBatchTypeId(batchId);
			int externalProcessingStageId = int.Parse(this.StageListBox.SelectedValue);
			int userId = int.Parse(this.UserList.SelectedValue);
			TaskPriority priority = (TaskPriority)int.Parse(this.PriorityList.SelectedValue);

			// The "Send to stage" dialog receives only user defined preprocessing stages.
			// We need to check whether a batch has been moved to a stage which must be found.
			int externalStageId = externalProcessingStageId;
			BatchTypeProperties batchTypeProperty = this.findBatchType(ApplicationServerWrapper.GetBatchTypeId(batchId));
			if (batchTypeProperty != null)
			{
				foreach (ProcessingStage stage in batchTypeProperty.ProcessingStages)
				{
					if (stage.PreProcessing != null)
					{
						// The stage ids are equal, a batch returns into a normal processing stage.
						if (stage.PreProcessing.ExternalId == externalProcessingStageId)
						{
							externalStageId = stage.ExternalId;
							break;
						}
					}
				}
			}

			var users = ApplicationServerWrapper.GetAvailableUsers(batchTypeId, externalStageId);
			bool isValidUserId = false;
			foreach (User user in users)
			{
				if (user.Id == userId)
				{
					isValidUserId = true;
					break;
				}
			}

			if (!isValidUserId && userId > 0)
			{
				addLoadScript(
					"function () { " +
					"window.alert('" +
						HttpUtility.JavaScriptStringEncode(string.Format(Resources.GlobalResources.InvalidUser, this.UserList.SelectedItem.Text, this.StageListBox.SelectedItem.Text)) +
					"'); " +
					"}");
				return false;
			}

			int[] documentIds = null;
			if (Tools.AreNoCaseEqual(this.Request.QueryString["type"], "batch"))
			{
				documentIds = ApplicationServerWrapper.GetBatchDocuments(batchId).Select(document => document.Id).ToArray();
			}
			else
			{
				documentIds = this.Request.QueryString["ids"].Split("_".ToCharArray()).Select(id => int.Parse(id)).ToArray();
			}

			ApplicationServerWrapper.CreateTask(UserSettings.CurrentSessionId, externalProcessingStageId, priority, this.CommentTextBox.Text, userId, documentIds, batchId);

			return true;
		}

		/// <summary>
		/// Adds to page the reference to JavaScript code that should be runt.
		/// </summary>
		/// <param name="functionName">The name of JavaScript function.</param>
		private void addLoadScript(string functionName)
		{
			HtmlGenericControl divButtons = new HtmlGenericControl("script");
			divButtons.Attributes.Add("type", "text/javascript");
			divButtons.InnerHtml = "$(" + functionName + ")";
			Header.Controls.Add(divButtons);
		}

		/// <summary>
		/// Fills the list box with available stages.
		/// </summary>
		private void fillStageListBox()
		{
			int batchId = 0;
			if (Tools.AreNoCaseEqual(this.Request.QueryString["type"], "batch"))
			{
				batchId = int.Parse(this.Request.QueryString["ids"]);
			}
			else
			{
				batchId = UserSettings.CurrentBatchId;
			}

			BatchTypeProperties batchTypeProperty = this.findBatchType(ApplicationServerWrapper.GetBatchTypeId(batchId));
			if (batchTypeProperty == null)
			{
				return;
			}

			int batchExternalStageId = ApplicationServerWrapper.GetBatchExternalStageId(batchId);
			ProcessingStage currentProcessingStage = batchTypeProperty.FindProcessingStage(batchExternalStageId);
			IEnumerable<int> stageExits = currentProcessingStage != null ? currentProcessingStage.RoutingExitIds : new int[0];

			Dictionary<int, ProcessingStageExt> externalStage2Stage = new Dictionary<int, ProcessingStageExt>();
			foreach (ProcessingStageExt stage in ApplicationServerWrapper.GetProcessingStagesEx())
			{
				if (stage.BatchTypeId == batchTypeProperty.Id)
				{
					externalStage2Stage[stage.ExternalId] = stage;
				}
			}

			foreach (ProcessingStage processingStage in batchTypeProperty.ProcessingStages)
			{
				ProcessingStageExt stage;
				if (externalStage2Stage.TryGetValue(processingStage.ExternalId, out stage) &&
					canSendToProcessingStage(processingStage, stage, stageExits))
				{
					// The "Send to stage" dialog receives only user defined preprocessing stages.
					// We need to check whether a batch has been moved to a last preprocessing stage.
					int externalStageId = processingStage.ExternalId;
					if (processingStage.PreProcessing != null)
					{
						externalStageId = processingStage.PreProcessing.ExternalId;
					}

					var stageItem = new ListItem(stage.Name, externalStageId.ToString());
					this.StageListBox.Items.Add(stageItem);
				}
			}

			if (this.StageListBox.Items.Count > 0)
			{
				this.StageListBox.SelectedIndex = 0;
			}
		}

		/// <summary>
		/// Looks for the batch type info by its id.
		/// </summary>
		/// <param name="batchTypeId">Batch type's id.</param>
		/// <returns>a <see cref="BatchTypeProperties"/> object or <c>null</c>.</returns>
		private BatchTypeProperties findBatchType(int batchTypeId)
		{
			BatchTypeProperties[] batchTypes = UserSettings.BatchTypesProperties;
			if (batchTypes == null)
			{
				return null;
			}

			foreach (BatchTypeProperties batchType in batchTypes)
			{
				if (batchType.Id == batchTypeId)
				{
					return batchType;
				}
			}

			return null;
		}

		/// <summary>
		/// Checks whether the batch could be sent to the specified stage.
		/// </summary>
		/// <param name="processingStage">A candidate processing stage.</param>
		/// <param name="stage">An every detailed information about the candidate processing stage.</param>
		/// <param name="routingExits">Processing stages which are ready to get the task.</param>
		/// <returns><c>true</c> if a batch can be sent.</returns>
		private bool canSendToProcessingStage(ProcessingStage processingStage, ProcessingStageExt stage, IEnumerable<int> routingExits)
		{
			// It is pointless to send a batch to stages that are not working (disabled or hidden).
			if (!processingStage.IsEnabled || processingStage.IsHidden)
			{
				return false;
			}

			// You cannot send a batch to the processed stage.
			if (processingStage.StageType == ProcessingStageType.Processed)
			{
				return false;
			}

			// The way it's used to transfer a batch within a batch type
			// users that have corresponding rights can override the rule.
			if (!UserSettings.UserRole.HasAnyPermission(RolePermissions.RoutingIgnoring))
			{
				foreach (int stageExit in routingExits)
				{
					if (stage.ExternalId == stageExit)
					{
						return true;
					}
				}

				// However there're some exclusions for rescanning and exceptions stages which
				// are always ready to get a batch.
				return processingStage.StageType == ProcessingStageType.Rescanning ||
					processingStage.StageType == ProcessingStageType.Exceptions;
			}
			else
			{
				// In any case a batch cannot be sended to the import stage by verification.
				return processingStage.StageType != ProcessingStageType.Import;
			}
		}

		/// <summary>
		/// Fills the list with users available for the selected stage.
		/// </summary>
		private void fillUserList()
		{
			this.UserList.Items.Add(new ListItem(Resources.GlobalResources.AnyUser, "0"));

			int batchId = 0;
			if (Tools.AreNoCaseEqual(this.Request.QueryString["type"], "batch"))
			{
				batchId = int.Parse(this.Request.QueryString["ids"]);
			}
			else
			{
				batchId = UserSettings.CurrentBatchId;
			}

			BatchTypeProperties batchTypeProperty = this.findBatchType(ApplicationServerWrapper.GetBatchTypeId(batchId));
			int batchTypeId = batchTypeProperty != null ? batchTypeProperty.Id : 0;

			int currentUserId = UserSettings.UserId;
			var users = ApplicationServerWrapper.GetAvailableUsers(batchTypeId, 0);
			foreach (User user in users)
			{
				if (user.Id == currentUserId)
				{
					UserList.Items.Add(new ListItem(string.Format(Resources.GlobalResources.MeFormat, UserSettings.UserFullName), UserSettings.UserId.ToString()));
				}
				else
				{
					UserList.Items.Add(new ListItem(string.IsNullOrEmpty(user.FullName) || user.FullName == " " ? user.Name : user.FullName, user.Id.ToString()));
				}
			}
		}

		/// <summary>
		/// Updates state of UI elements.
		/// </summary>
		private void updateControlsState()
		{
			bool dataReceived = this.StageListBox.Items.Count > 0;
			this.OkButton.Enabled = dataReceived;
			this.UserList.Enabled = dataReceived;
			this.PriorityList.Enabled = dataReceived;
		}
	}
}
