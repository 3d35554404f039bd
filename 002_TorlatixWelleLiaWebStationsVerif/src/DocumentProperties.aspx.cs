/*
 * Shows one document's properties in a child window and lets the user change its priority,
 * registration parameters and attachments. Page_Load checks login and role, opens an
 * application-server session that Page_Unload closes, and on first load fills the labels and both
 * grids. On every request it then enables or hides the editing controls by task state and role
 * permissions. Registration parameter edits stay in the grid until OK sends them all through
 * saveUserChanges, while attachment uploads and deletions reach the server at once, using the
 * batch, document and page ids held in UserSettings.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Threading;
using System.Web;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	// Page for changing its document settings
	public partial class DocumentPropertiesPage : System.Web.UI.Page
	{
		[SuppressMessage("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes",
			Justification = "This is a method from a base class.")]
		protected override void InitializeCulture()
		{
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		// --- Initialization ---

		protected void Page_Load(object sender, System.EventArgs e)
		{
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			this.Page.Error += Tools.Page_Error;

			// Without a valid login the user goes to the login page, and without a project, a role
			// or a passing role check the user goes to the project and role selection page with
			// the token added to the URL.
			if (!ApplicationServerWrapper.CheckUserId())
			{
				Response.Redirect(NonLocalizedResources.LoginPagePath);
				return;
			}

			if (UserSettings.CurrentProjectId <= 0 || UserSettings.UserRole == null ||
				!ApplicationServerWrapper.CheckUserRole())
			{
				Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectAndRolePageNoRedirect));
				return;
			}

			ApplicationServerWrapper.OpenSession(false);

			int documentId = int.Parse(Request.QueryString["documentId"]);
			// The attachment handlers and setAttachmentHeader read CurrentDocumentId from
			// UserSettings, not from the query string, so it is stored here.
			UserSettings.CurrentDocumentId = documentId;

			var document = ApplicationServerWrapper.GetDocument(documentId);

			if (!this.Page.IsPostBack)
			{
				// DocIndex is zero-based, so index 0 appears as document 1 in the title.
				this.Title = string.Format(getLocalString("DocumentPropertiesTitleFormat"), document.DocIndex + 1);
				// The attachment data source gets the document attachment type before the grid
				// binds, so the grid lists document attachments.
				this.CurrentAttachmentDataSource.SelectParameters["attachmentType"].DefaultValue = ((int)AttachmentType.Document).ToString();
				this.AttachmentTable.DataBind();
				setAttachmentHeader();

				fillGeneralProperties(document);
				fillProcessingProperties(document);
				fillRegistrationParameters(document);
			}

			// This runs on every request, including postbacks, after the first-load fill, so the
			// grid rows it adjusts already exist.
			updateButtonVisibility(document.TaskId);
		}

		protected void Page_Unload(object sender, System.EventArgs e)
		{
			ApplicationServerWrapper.CloseSession();
		}

		protected void OkButtonClicked(object sender, System.EventArgs e)
		{
			saveUserChanges();
			Thread.Sleep(200);
			addLoadScript("closeByOk");
		}

		protected void CancelButtonClicked(object sender, System.EventArgs e)
		{
			addLoadScript("closeByCancel");
		}

		// --- Data processing ---

		// Save changes made by the user
		private void saveUserChanges()
		{
			int documentId = int.Parse(Request.QueryString["documentId"]);
			Document2 document = ApplicationServerWrapper.GetDocument(documentId);
			// A document in a task (nonzero TaskId) is left unchanged, the same rule
			// updateButtonVisibility uses to lock the editing controls.
			if (document.TaskId != 0)
				return;

			// Update document priority
			int newPriority = int.Parse(this.documentPriorityList.SelectedValue);
			// The priority call goes out only when the selection differs from the stored value,
			// but the registration parameters are always sent in full.
			if (document.Priority != newPriority)
				ApplicationServerWrapper.ChangeDocumentPriority(documentId, (TaskPriority)newPriority);

			// Update registration parameters
			ApplicationServerWrapper.SetDocumentParameters(documentId, getRegistrationProperties());
		}

		// Return a text for the specified key from the local resource file
		private string getLocalString(string key)
		{
			return this.GetLocalResourceObject(key).ToString();
		}

		// --- General properties ---

		// Fill page with general document properties
		private void fillGeneralProperties(Document2 document)
		{
			// taskDocument may be null, in which case the definition and description fields stay
			// unset.
			var taskDocument = ApplicationServerWrapper.GetTaskDocument(document.TaskId, document.Id);

			this.documentPriorityList.SelectedValue = document.Priority.ToString();
			this.documentContainsLabel.Text = string.Format(getLocalString("ContainsFormat"), document.PageCount);
			// Zero means the document is in no task, so the task id label is filled only for
			// nonzero ids.
			if (document.TaskId != 0)
				this.documentTaskIdLabel.Text = document.TaskId.ToString();

			var owner = ApplicationServerWrapper.GetUser(document.OwnerId);
			// The owner lookup may return null, which leaves the assigned-to label empty.
			if (owner != null)
				this.documentAssignedToLabel.Text = owner.Name;

			this.documentIdLabel.Text = document.Id.ToString();

			if (taskDocument != null)
			{
				this.documentDefinitionLabel.Text = taskDocument.TemplateName;
				this.documentDescriptionTextBox.Text = taskDocument.Comment;
			}
		}

		// Fill page with document processing properties
		private void fillProcessingProperties(Document2 document)
		{
			this.documentAssembledLabel.Text = document.HasAssemblingErrors ? getLocalString("Yes") : getLocalString("No");
			// Each state is one bit of the Flags bitmask, and a nonzero AND result shows Yes.
			this.documentRecognizedLabel.Text = (document.Flags & (int)DocumentFlag.DF_Recognized) != 0 ? getLocalString("Yes") : getLocalString("No");
			this.documentVerifiedLabel.Text = (document.Flags & (int)DocumentFlag.DF_Verified) != 0 ? getLocalString("Yes") : getLocalString("No");
			this.documentExportedLabel.Text = (document.Flags & (int)DocumentFlag.DF_Exported) != 0 ? getLocalString("Yes") : getLocalString("No");

			this.symbolsRecognizedLabel.Text = document.TotalSymbols.ToString();
			this.symbolsUncertainLabel.Text = document.UncertainSymbols.ToString();
			this.symbolsForVerificationLabel.Text = document.VerificationSymbols.ToString();
		}

		// Set visibility or read-only state of controls on page
		private void updateButtonVisibility(int taskId)
		{
			// A TaskId of zero means the document is outside any task, and that is required for
			// every kind of edit.
			bool isNotInTask = taskId == 0;
			this.documentPriorityList.Enabled = isNotInTask && UserSettings.UserRole.HasAnyPermission(RolePermissions.PriorityChange);
			// Editing also needs either the data modification or the batch modification
			// permission.
			bool canEdit = isNotInTask && (UserSettings.UserRole.HasAnyPermission(RolePermissions.DocumentDataModification) ||
				UserSettings.UserRole.HasAnyPermission(RolePermissions.BatchModification));
			// The description stays read-only whatever the permissions are.
			this.documentDescriptionTextBox.ReadOnly = true;

			// Registration parameters
			this.RegParameterNamePromptLabel.Visible = canEdit;
			this.RegParameterNameTextBox.Visible = canEdit;
			this.RegParameterAddButton.Visible = canEdit;
			this.RegParameterDeleteButton.Visible = canEdit;

			// Without edit rights each row's value box becomes read-only and its selection
			// checkbox is hidden, and the header's select-all box is reached only when the grid
			// has rows.
			if (this.RegParametersTable.Rows.Count > 0)
			{
				foreach (GridViewRow row in this.RegParametersTable.Rows)
				{
					var tb = row.FindControl("regParameterValue") as TextBox;
					tb.ReadOnly = !canEdit;

					var cb = row.FindControl("isParameterCheckedBox") as CheckBox;
					cb.Visible = canEdit;
				}

				var headerCheckBox = this.RegParametersTable.HeaderRow.FindControl("checkAllParametersBox") as CheckBox;
				headerCheckBox.Enabled = canEdit;
			}

			// Attachments
			this.AttachmentAddLabel.Visible = canEdit;
			this.AttachmentNamePromptLabel.Visible = canEdit;
			this.AttachmentNameTextBox.Visible = canEdit;
			this.AttachmentPathPromptLabel.Visible = canEdit;
			this.AttachmentUploader.Visible = canEdit;
			this.AttachmentUploadButton.Visible = canEdit;
			this.AttachmentDeleteButton.Visible = canEdit;

			// Attachment rows get the same treatment, with their selection checkboxes hidden and
			// the select-all box disabled when editing is not allowed.
			if (this.AttachmentTable.Rows.Count > 0)
			{
				foreach (GridViewRow row in this.AttachmentTable.Rows)
				{
					var cb = row.FindControl("isAttachmentCheckedBox") as CheckBox;
					cb.Visible = canEdit;
				}

				var headerCheckBox = this.AttachmentTable.HeaderRow.FindControl("checkAllAttachmentsBox") as CheckBox;
				headerCheckBox.Enabled = canEdit;
			}
		}

		// Add to header tag of current page client script for specified function of object Page_Load
		private void addLoadScript(string functionName)
		{
			var script = new HtmlGenericControl("script");
			script.Attributes.Add("type", "text/javascript");
			script.InnerHtml = "$(" + functionName + ")";

			this.Header.Controls.Add(script);
		}

		// --- Registration parameters ---

		// Event handler for the creation of a row in the GridView component
		protected void RegParameterRowCreated(object sender,
			System.Web.UI.WebControls.GridViewRowEventArgs e)
		{
			// Only the header row gets a sort marker, and only when the grid has a sort
			// expression.
			if (e.Row.RowType != DataControlRowType.Header)
				return;

			var grid = (GridView)sender;
			if (string.IsNullOrEmpty(grid.SortExpression))
				return;

			for (int columnIndex = 0; columnIndex < grid.Columns.Count; columnIndex++)
			{
				var column = grid.Columns[columnIndex];
				// The column is matched case-insensitively by sort expression, and the first match
				// gets the triangle and ends the loop.
				if (Tools.AreNoCaseEqual(column.SortExpression, grid.SortExpression))
				{
					addSortTriangleToColumn(columnIndex, e.Row,
						grid.SortDirection == SortDirection.Ascending);
					return;
				}
			}
		}

		protected void RegParameterAddButtonClicked(object sender, System.EventArgs e)
		{
			string newRegParameterName = this.RegParameterNameTextBox.Text;
			if (string.IsNullOrEmpty(newRegParameterName))
				return;

			// The list is rebuilt from the grid, so values typed into existing rows survive the
			// rebind.
			var parameters = getRegistrationParameters();
			// An invalid or duplicate name leaves the list unchanged and keeps the typed text, but
			// the list is still sorted and rebound.
			if (canAddParameter(newRegParameterName, parameters))
			{
				parameters.Add(new RegistrationParameter(newRegParameterName, string.Empty, false));
				this.RegParameterNameTextBox.Text = string.Empty;
			}

			NaturalSortComparer comparer = new NaturalSortComparer();
			// Sorting by name with NaturalSortComparer gives the same row order as
			// fillRegistrationParameters.
			parameters.Sort((parameter1, parameter2) => comparer.Compare(parameter1.Name, parameter2.Name));

			this.RegParametersTable.DataSource = parameters;
			this.RegParametersTable.DataBind();
			setRegParamHeader(parameters.Count);
		}

		protected void RegParameterDeleteButtonClicked(object sender, System.EventArgs e)
		{
			// Starting from the grid contents, one matching list entry is removed for each checked
			// row.
			var parameters = getRegistrationParameters();

			foreach (GridViewRow gridRow in RegParametersTable.Rows)
			{
				var checkbox = gridRow.FindControl("isParameterCheckedBox") as CheckBox;
				if (checkbox == null || checkbox.Checked == false)
					continue;

				string paramName = string.Empty;
				var label = gridRow.FindControl("RegParamNameLabel") as Label;
				if (label != null)
				{
					paramName = label.Text;
				}

				// Only the first parameter with that name is removed, and the break leaves the
				// enumeration right after Remove changes the list.
				foreach (var parameter in parameters)
				{
					if (parameter.Name == paramName)
					{
						parameters.Remove(parameter);
						break;
					}
				}
			}

			// Rebinding drops the deleted rows from the grid, and nothing reaches the server until
			// OK.
			this.RegParametersTable.DataSource = parameters;
			this.RegParametersTable.DataBind();
			setRegParamHeader(parameters.Count);
		}

		// Set registration parameters tab header with number of parameters
		private void setRegParamHeader(int regParamCount)
		{
			// The tab header shows the count, so three parameters format the resource text with 3.
			this.RegParamTabHeader.Text = string.Format(
				getLocalString("RegistrationParametersTabFormat"), regParamCount);
		}

		// Fill the list of registration parameters with the
		// specified document's parameters
		private void fillRegistrationParameters(Document2 document)
		{
			// The list starts empty, so a document with null Properties gets an empty grid and a
			// header count of 0.
			var parameters = new List<RegistrationParameter>();

			// Copy document's registration parameters, if any
			if (document.Properties != null)
			{
				foreach (RegistrationProperty param in document.Properties)
					parameters.Add(new RegistrationParameter(param.Name, param.Value, false));

				NaturalSortComparer comparer = new NaturalSortComparer();
				parameters.Sort((parameter1, parameter2) => comparer.Compare(parameter1.Name, parameter2.Name));
			}

			this.RegParametersTable.DataSource = parameters;
			this.RegParametersTable.DataBind();
			setRegParamHeader(parameters.Count);
		}

		// Get all specified document's registration parameters
		private List<RegistrationParameter> getRegistrationParameters()
		{
			var parameters = new List<RegistrationParameter>();

			// Reads the grid rows with the values the user has typed, and a missing label or text
			// box gives an empty string.
			foreach (GridViewRow gridRow in this.RegParametersTable.Rows)
			{
				string paramName = string.Empty;
				var nameLabel = gridRow.FindControl("RegParamNameLabel") as Label;
				if (nameLabel != null)
				{
					paramName = nameLabel.Text;
				}

				string paramValue = string.Empty;
				var valueText = gridRow.FindControl("regParameterValue") as TextBox;
				if (valueText != null)
				{
					paramValue = valueText.Text;
				}

				// Every parameter built here gets false as its third argument.
				parameters.Add(new RegistrationParameter(paramName, paramValue, false));
			}

			return parameters;
		}

		// Add sort triangle to the specified gridview column header
		private void addSortTriangleToColumn(int column, GridViewRow headerRow, bool isAscending)
		{
			// The image and its alternate text both follow the direction: up with ascending, down
			// with descending.
			Image triangleImage = new Image();
			triangleImage.ImageUrl = isAscending ? NonLocalizedResources.SortArrowUpImagePath : NonLocalizedResources.SortArrowDownImagePath;
			triangleImage.AlternateText = isAscending ? GlobalResources.AscendingOrder : GlobalResources.DescendingOrder;

			headerRow.Cells[column].Controls.Add(triangleImage);
		}

		// Check if the parameter with the specified name can be added to the list of registration parameters
		private bool canAddParameter(string name,
			List<RegistrationParameter> registrationParameters)
		{
			// Return false if new registration parameter name input is empty
			name = name.Trim();
			// A whitespace-only name such as "  " trims to empty and is rejected.
			if (name == string.Empty)
				return false;

			// Return false if the list of registration parameters
			// already contains parameter with the same name
			foreach (RegistrationParameter regParam in registrationParameters)
			{
				// Names are compared with ==, so the check is case-sensitive, and for example
				// "Date" and "date" can both be added.
				if (name == regParam.Name)
					return false;
			}

			return true;
		}

		// Get all specified document's registration parameters
		private RegistrationProperty[] getRegistrationProperties()
		{
			var parameters = getRegistrationParameters();
			// The array has one slot per grid row, in grid order.
			var properties = new RegistrationProperty[parameters.Count];
			int index = 0;

			foreach (var parameter in parameters)
			{
				var property = new RegistrationProperty();

				property.Name = parameter.Name;
				// A null value is sent as an empty string.
				property.Value = parameter.Value ?? string.Empty;

				properties[index] = property;
				index++;
			}

			return properties;
		}

		// --- Attachments ---

		// Event handler for the creation of a row in the GridView component
		protected void AttachmentRowCreated(object sender,
			System.Web.UI.WebControls.GridViewRowEventArgs e)
		{
			// Uses the same header-only sort marker logic as the registration parameter grid.
			if (e.Row.RowType != DataControlRowType.Header)
				return;

			var grid = (GridView)sender;
			if (string.IsNullOrEmpty(grid.SortExpression))
				return;

			for (int columnIndex = 0; columnIndex < grid.Columns.Count; columnIndex++)
			{
				var column = grid.Columns[columnIndex];
				if (Tools.AreNoCaseEqual(column.SortExpression, grid.SortExpression))
				{
					addSortTriangleToColumn(columnIndex, e.Row,
						grid.SortDirection == SortDirection.Ascending);
					return;
				}
			}
		}

		protected void AttachmentUploadButtonClicked(object sender, System.EventArgs e)
		{
			// Both an attachment name and a chosen file are required, and otherwise nothing
			// happens.
			if (string.IsNullOrEmpty(this.AttachmentNameTextBox.Text) ||
				string.IsNullOrEmpty(this.AttachmentUploader.FileName))
				return;

			string fileName = this.AttachmentNameTextBox.Text;

			// Check if there is an attachment with the specified name
			foreach (GridViewRow gridRow in AttachmentTable.Rows)
			{
				var nameLabel = gridRow.FindControl("attachmentName") as LinkButton;
				if (nameLabel != null)
				{
					// A name already shown in the grid ends the upload silently, and the
					// comparison is exact and case-sensitive.
					if (nameLabel.Text == fileName)
						return;
				}
			}

			// The stream length is cast to int and used as the buffer size.
			int dataLength = (int)AttachmentUploader.PostedFile.InputStream.Length;
			byte[] data = new byte[dataLength];

			// Read whole attachment
			int remainingBytesCount = dataLength;
			int offset = 0;

			// Read may return fewer bytes than asked, so the loop reads into the next offset until
			// the buffer is full or Read returns 0; for example, 10000 bytes may arrive as 8192
			// and then 1808.
			while (remainingBytesCount > 0)
			{
				int readCount = AttachmentUploader.PostedFile.InputStream.Read(data, offset,
					remainingBytesCount);
				if (readCount == 0)
					break;

				offset += readCount;
				remainingBytesCount -= readCount;
			}

			// Add attachment to document and update attachment list
			AttachmentType attachmentType = AttachmentType.Document;
			// The attachment is stored on the server at once, whether the user later presses OK or
			// Cancel, and the grid and tab count are then refreshed.
			ApplicationServerWrapper.AddAttachment(UserSettings.CurrentBatchId, UserSettings.CurrentDocumentId, UserSettings.CurrentPageId, fileName, data, attachmentType);
			this.AttachmentTable.DataBind();
			setAttachmentHeader();

			// Clear the attachment name text box
			this.AttachmentNameTextBox.Text = string.Empty;

			// After any attachment change the Cancel button shows the CloseButton text from the
			// local resources.
			this.CancelButton.Text = getLocalString("CloseButton");
		}

		protected void AttachmentDeleteButtonClicked(object sender, System.EventArgs e)
		{
			// Delete selected attachments
			foreach (GridViewRow gridRow in this.AttachmentTable.Rows)
			{
				// Each checked row's attachment is deleted on the server at once by its link text,
				// and rows without a link are skipped.
				CheckBox checkbox = gridRow.FindControl("isAttachmentCheckedBox") as CheckBox;
				if (checkbox == null || checkbox.Checked == false)
					continue;

				var nameLabel = gridRow.FindControl("attachmentName") as LinkButton;
				if (nameLabel != null)
				{
					AttachmentType attachmentType = AttachmentType.Document;
					ApplicationServerWrapper.DeleteAttachment(UserSettings.CurrentBatchId, UserSettings.CurrentDocumentId, UserSettings.CurrentPageId, nameLabel.Text, attachmentType);
				}
			}

			this.AttachmentTable.DataBind();
			setAttachmentHeader();
			this.CancelButton.Text = getLocalString("CloseButton");
		}

		protected void SaveAttachment(object sender, CommandEventArgs e)
		{
			// A user agent without "MSIE" gets the bytes in this response as a download, and any
			// other gets a script that opens SaveAttachment.aspx in a new window.
			if (Request.UserAgent.IndexOf("MSIE") == -1)
			{
				// If the browser is not IE, save to client's computer
				string attachmentName = e.CommandArgument.ToString();
				AttachmentType attachmentType = AttachmentType.Document;

				byte[] attachment = ApplicationServerWrapper.GetAttachment(UserSettings.CurrentBatchId, UserSettings.CurrentDocumentId, UserSettings.CurrentPageId, attachmentName, attachmentType);

				Response.ContentType = "application/octet-stream";
				Response.Clear();
				Response.AddHeader("Content-Disposition", "attachment;filename=" + attachmentName);
				using (System.IO.MemoryStream ms = new System.IO.MemoryStream(attachment))
					ms.WriteTo(Response.OutputStream);
				// Response.End stops the page after the file bytes, so no page markup follows
				// them.
				Response.End();
			}
			else
			{
				// Open a SaveAttachments.aspx in new window and pass parameters to it
				string attachmentName = e.CommandArgument.ToString();

				var script = new HtmlGenericControl("script");
				script.Attributes.Add("type", "text/javascript");
				// The ids and attachment type go into the query string as numbers, and only the
				// name is URL-encoded, since it may contain spaces or ampersands.
				script.InnerHtml = string.Format(
					"$(window.open('SaveAttachment.aspx?batchId={0}&documentId={1}&pageId={2}&type={3}&name={4}', '_blank'));",
					UserSettings.CurrentBatchId, UserSettings.CurrentDocumentId,
					UserSettings.CurrentPageId, (int)AttachmentType.Document, HttpUtility.UrlEncode(attachmentName));
				this.Header.Controls.Add(script);
			}
		}

		// Set attachment tab header with number of attachments
		private void setAttachmentHeader()
		{
			// The count is requested with page id 0, not CurrentPageId, and with the document
			// attachment type.
			int attachmentCount = ApplicationServerWrapper.GetAttachmentCount(UserSettings.CurrentBatchId, UserSettings.CurrentDocumentId, 0, AttachmentType.Document);
			this.AttachmentTabHeader.Text = string.Format(getLocalString("AttachmentsTabFormat"), attachmentCount);
		}
	}
}
