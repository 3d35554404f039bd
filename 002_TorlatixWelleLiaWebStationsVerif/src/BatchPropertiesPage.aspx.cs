/*
 * Shows one batch's properties and lets the user edit its description, priority and registration
 * parameters and manage its attachments. Each request checks the user and role and opens a server
 * session, which Page_Unload closes. On first load, the batchId query value drives the fill
 * methods. On postbacks, the parameter list is rebuilt from the posted grid rows plus two
 * ViewState entries that the parameter handlers read and update: "requiredmap" maps batch-type
 * parameter names to their required flag, and "definitions" holds the batch-type definitions not
 * yet used as parameters. Attachment uploads and deletions reach the server at once, while
 * description, priority and parameters are sent only when OK is clicked.
 */
using System;
using System.Collections.Generic;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.IO;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class BatchPropertiesPage : System.Web.UI.Page
  {
    protected DropDownList BatchPriorityList;
    protected Literal BatchTypeLabel;
    protected Literal BatchCreatedLabel;
    protected Literal BatchContainsLabel;
    protected Literal BatchIdLabel;
    protected TextBox BatchDescriptionTextBox;
    protected Literal DocumentsAssembledLabel;
    protected Literal DocumentsRecognizedLabel;
    protected Literal DocumentsVerifiedLabel;
    protected Literal DocumentsExportedLabel;
    protected Literal SymbolsRecognizedLabel;
    protected Literal SymbolsUncertainLabel;
    protected Literal SymbolsForVerificationLabel;
    protected Label RegParamTabHeader;
    protected GridView RegParametersTable;
    protected Label ErrorSameParameterNameLabel;
    protected Label NewParameterLabel;
    protected Button RegParameterDeleteButton;
    protected TextBox RegParameterNameTextBox;
    protected Button NewRegParameterAddButton;
    protected DropDownList AvailibleDefinitionsList;
    protected Button AvailibleDefinitionAddButton;
    protected Label AttachmentTabHeader;
    protected GridView AttachmentTable;
    protected Label ErrorSameAttachmentNameLabel;
    protected Label AttachmentAddLabel;
    protected Button AttachmentDeleteButton;
    protected Label AttachmentNamePromptLabel;
    protected TextBox AttachmentNameTextBox;
    protected Label AttachmentPathPromptLabel;
    protected FileUpload AttachmentUploader;
    protected Button AttachmentUploadButton;
    protected Button OkButton;
    protected Button CancelButton;
    protected ObjectDataSource CurrentAttachmentDataSource;

    /// <summary>
    /// The user language is applied before base.InitializeCulture runs, so culture-dependent
    /// lookups later in the request follow it.
    /// </summary>
    protected override void InitializeCulture()
    {
      Tools.SetUserLanguage();
      base.InitializeCulture();
    }

    protected void Page_Load(object sender, EventArgs e)
    {
      Response.Cache.SetCacheability(HttpCacheability.NoCache);
      Page.Error += Tools.Page_Error;

      // A user failing the id check is sent to the login page, and nothing else on the page is
      // loaded.
      if (!ApplicationServerWrapper.CheckUserId())
      {
        Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
        return;
      }
      // A project id of zero or less, a missing role or a failed role check sends the user to
      // project and role selection instead.
      if (UserSettings.CurrentProjectId <= 0 || UserSettings.UserRole == null ||
          !ApplicationServerWrapper.CheckUserRole())
      {
        Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectAndRolePageNoRedirect));
        return;
      }

      // Opened on every request, postbacks included, and paired with CloseSession in Page_Unload.
      ApplicationServerWrapper.OpenSession(false);

      if (!Page.IsPostBack)
      {
        // Only on first load: batchId must be present and an integer, or int.Parse throws. It is
        // also stored in UserSettings.CurrentBatchId, which the attachment handlers read on later
        // postbacks.
        int batchId = int.Parse(Request.QueryString["batchId"]);
        UserSettings.CurrentBatchId = batchId;

        DetailedBatch batch = ApplicationServerWrapper.GetDetailedBatch(batchId);
        BatchType batchType = ApplicationServerWrapper.GetBatchType(batch.BatchTypeId);

        Title = String.Format(getLocalString("TitleFormat"), batch.Name);

        // Restricts the attachment data source to batch-level attachments; this must happen before
        // DataBind so the grid lists them.
        CurrentAttachmentDataSource.SelectParameters["attachmentType"].DefaultValue =
          ((int)AttachmentType.Batch).ToString();
        AttachmentTable.DataBind();
        setAttachmentHeader();

        fillGeneralProperties(batch, batchType);
        fillProcessingProperties(batch);
        fillRegistrationParameters(batch, batchType);
      }
      // Runs on postbacks too, applying the role's permissions to the controls and grid rows that
      // exist when the page loads.
      updateButtonVisibility();
    }

    protected void Page_Unload(object sender, EventArgs e)
    {
      ApplicationServerWrapper.CloseSession();
    }

    /// <summary>
    /// Saves first, then waits 200 ms before registering the client-side closeByOk call.
    /// </summary>
    protected void OkButtonClicked(object sender, EventArgs e)
    {
      saveUserChanges();
      System.Threading.Thread.Sleep(200);
      addLoadScript("closeByOk");
    }

    protected void CancelButtonClicked(object sender, EventArgs e)
    {
      // Only closes on the client; nothing is saved, although attachments already uploaded or
      // deleted stay changed on the server.
      addLoadScript("closeByCancel");
    }

    /// <summary>
    /// Rereads the batch by its query-string id and overwrites description, priority and the whole
    /// property set from the controls. Parameters removed from the grid are therefore dropped from
    /// the batch, and PropertiesCount is kept equal to the array length.
    /// </summary>
    private void saveUserChanges()
    {
      int batchId = int.Parse(Request.QueryString["batchId"]);
      Batch batch = ApplicationServerWrapper.GetBatch(batchId);

      batch.Description = BatchDescriptionTextBox.Text;
      batch.Priority = int.Parse(BatchPriorityList.SelectedValue);
      RegistrationProperty[] properties = getRegistrationProperties();
      batch.Properties = properties;
      batch.PropertiesCount = properties.Length;

      ApplicationServerWrapper.UpdateBatch(batch);
    }

    private string getLocalString(string key)
    {
      return GetLocalResourceObject(key).ToString();
    }

    private void fillGeneralProperties(DetailedBatch batch, BatchType batchType)
    {
      // Setting SelectedValue to a priority that has no item in the list throws.
      BatchPriorityList.SelectedValue = batch.Priority.ToString();
      BatchPriorityList.Enabled = UserSettings.UserRole.HasAnyPermission(RolePermissions.PriorityChange);
      // A batch without a type shows the global default batch type name.
      BatchTypeLabel.Text = batchType != null ? batchType.Name : Resources.GlobalResources.DefaultBatchType;
      // CreationDate holds a Windows file time, which FromFileTime converts to local time for
      // display.
      BatchCreatedLabel.Text = DateTime.FromFileTime(batch.CreationDate).ToString();
      // The format receives the document count as {0} and the page count as {1}.
      BatchContainsLabel.Text = String.Format(getLocalString("ContainsFormat"), batch.DocumentsCount, batch.PagesCount);
      BatchIdLabel.Text = batch.Id.ToString();
      BatchDescriptionTextBox.Text = batch.Description;
    }

    private void fillProcessingProperties(DetailedBatch batch)
    {
      DocumentsAssembledLabel.Text = batch.AssembledDocumentsCount.ToString();
      DocumentsRecognizedLabel.Text = batch.RecognizedDocumentsCount.ToString();
      DocumentsVerifiedLabel.Text = batch.VerifiedDocumentsCount.ToString();
      DocumentsExportedLabel.Text = batch.ExportedDocumentsCount.ToString();

      SymbolsRecognizedLabel.Text = batch.RecognizedSymbolsCount.ToString();
      SymbolsUncertainLabel.Text = batch.UncertainSymbolsCount.ToString();
      SymbolsForVerificationLabel.Text = batch.VerificationSymbolsCount.ToString();
    }

    /// <summary>
    /// PriorityChange enables the priority list. BatchCreation makes the description editable and
    /// shows the parameter and attachment editing controls, including the per-row and header check
    /// boxes.
    /// </summary>
    private void updateButtonVisibility()
    {
      BatchPriorityList.Enabled = UserSettings.UserRole.HasAnyPermission(RolePermissions.PriorityChange);

      bool isBatchCreationEnabled = UserSettings.UserRole.HasAnyPermission(RolePermissions.BatchCreation);
      BatchDescriptionTextBox.ReadOnly = !isBatchCreationEnabled;

      NewParameterLabel.Visible = isBatchCreationEnabled;
      RegParameterNameTextBox.Visible = isBatchCreationEnabled;
      NewRegParameterAddButton.Visible = isBatchCreationEnabled;
      RegParameterDeleteButton.Visible = isBatchCreationEnabled;

      // A grid with no rows may have no header row, so the header check box is looked up only
      // inside this guard.
      if (RegParametersTable.Rows.Count > 0)
      {
        foreach (GridViewRow row in RegParametersTable.Rows)
        {
          // FindControl results are used without a null check, so every data row template must
          // contain these controls.
          TextBox parameterValue = row.FindControl("regParameterValue") as TextBox;
          parameterValue.ReadOnly = !isBatchCreationEnabled;

          CheckBox isParameterCheckedBox = row.FindControl("isParameterCheckedBox") as CheckBox;
          isParameterCheckedBox.Visible = isBatchCreationEnabled;
        }

        CheckBox checkAllParametersBox = RegParametersTable.HeaderRow.FindControl("checkAllParametersBox") as CheckBox;
        checkAllParametersBox.Enabled = isBatchCreationEnabled;
      }

      AttachmentAddLabel.Visible = isBatchCreationEnabled;
      AttachmentNamePromptLabel.Visible = isBatchCreationEnabled;
      AttachmentNameTextBox.Visible = isBatchCreationEnabled;
      AttachmentPathPromptLabel.Visible = isBatchCreationEnabled;
      AttachmentUploader.Visible = isBatchCreationEnabled;
      AttachmentUploadButton.Visible = isBatchCreationEnabled;
      AttachmentDeleteButton.Visible = isBatchCreationEnabled;

      if (AttachmentTable.Rows.Count > 0)
      {
        foreach (GridViewRow row in AttachmentTable.Rows)
        {
          CheckBox isAttachmentCheckedBox = row.FindControl("isAttachmentCheckedBox") as CheckBox;
          isAttachmentCheckedBox.Visible = isBatchCreationEnabled;
        }

        CheckBox checkAllAttachmentsBox = AttachmentTable.HeaderRow.FindControl("checkAllAttachmentsBox") as CheckBox;
        checkAllAttachmentsBox.Enabled = isBatchCreationEnabled;
      }
    }

    /// <summary>
    /// Adds a head script of the form $(functionName). The name goes in as raw script text, so
    /// callers pass fixed client function names such as closeByOk.
    /// </summary>
    private void addLoadScript(string functionName)
    {
      HtmlGenericControl loadScript = new HtmlGenericControl("script");
      loadScript.Attributes.Add("type", "text/javascript");
      loadScript.InnerHtml = "$(" + functionName + ")";
      Header.Controls.Add(loadScript);
    }

    /// <summary>
    /// Data rows of required parameters get the required CSS class. The header row gets a sort
    /// arrow in the first column whose SortExpression matches the grid's, ignoring case.
    /// </summary>
    protected void RegParameterRowCreated(object sender, GridViewRowEventArgs e)
    {
      if (e.Row.RowType == DataControlRowType.DataRow)
      {
        // DataItem is null when rows are rebuilt from view state instead of data binding, and the
        // null check skips the styling then.
        RegistrationParameter parameter = e.Row.DataItem as RegistrationParameter;
        Label paramNameLabel = e.Row.FindControl("RegParamNameLabel") as Label;

        if (parameter != null && paramNameLabel != null && parameter.IsRequired)
        {
          paramNameLabel.CssClass = "table_ContentClass table_RequiredRegParamClass";
        }
      }
      if (e.Row.RowType != DataControlRowType.Header)
      {
        return;
      }
      GridView senderGrid = (GridView)sender;
      if (String.IsNullOrEmpty(senderGrid.SortExpression))
      {
        return;
      }
      for (int i = 0; i < senderGrid.Columns.Count; ++i)
      {
        DataControlField column = senderGrid.Columns[i];
        if (Tools.AreNoCaseEqual(column.SortExpression, senderGrid.SortExpression))
        {
          addSortTriangleToColumn(i, e.Row, senderGrid.SortDirection == SortDirection.Ascending);
          break;
        }
      }
    }

    protected void NewRegParameterAddButtonClicked(object sender, EventArgs e)
    {
      // The typed name is trimmed, and addNewParameter ignores a blank result.
      addNewParameter(RegParameterNameTextBox.Text.Trim());
    }

    protected void AvailibleDefinitionAddButtonClicked(object sender, EventArgs e)
    {
      addNewParameter(AvailibleDefinitionsList.SelectedItem.Text.Trim());
    }

    /// <summary>
    /// Rebuilds the parameters from the grid, so edited values are kept, and removes each checked
    /// row's parameter by name. A removed parameter that the batch type defines goes back into the
    /// available definitions in sorted position; other names simply vanish. Nothing reaches the
    /// server until OK.
    /// </summary>
    protected void RegParameterDeleteButtonClicked(object sender, EventArgs e)
    {
      Dictionary<string, bool> batchTypeParameterNameRequiredMap = getParameterMapFromViewState();
      List<ParameterDefinition> availableDefinitions = getAvailableDefinitionsFromViewState();

      List<RegistrationParameter> parameters = getRegistrationParameters(batchTypeParameterNameRequiredMap);
      foreach (GridViewRow row in RegParametersTable.Rows)
      {
        var isParameterCheckedBox = row.FindControl("isParameterCheckedBox") as CheckBox;
        if (isParameterCheckedBox != null && isParameterCheckedBox.Checked)
        {
          string parameterName = string.Empty;
          var parameterNameLabel = row.FindControl("RegParamNameLabel") as Label;
          if (parameterNameLabel != null)
          {
            parameterName = parameterNameLabel.Text;
          }
          foreach (RegistrationParameter parameter in parameters)
          {
            if (parameter.Name == parameterName)
            {
              bool isRequired;
              if (batchTypeParameterNameRequiredMap.TryGetValue(parameter.Name, out isRequired))
              {
                addDefinition(new ParameterDefinition(parameter.Name, isRequired), availableDefinitions);
              }

              // Removing inside the foreach works only because the loop breaks right after.
              parameters.Remove(parameter);
              break;
            }
          }
        }
      }
      RegParametersTable.DataSource = parameters;
      RegParametersTable.DataBind();
      setRegParamHeader(parameters.Count);

      AvailibleDefinitionsList.DataSource = availableDefinitions;
      AvailibleDefinitionsList.DataBind();
      AvailibleDefinitionsList.Visible = availableDefinitions.Count > 0;
      AvailibleDefinitionAddButton.Visible = availableDefinitions.Count > 0;

      // Written back so the next postback sees the returned definitions.
      ViewState["requiredmap"] = batchTypeParameterNameRequiredMap;
      ViewState["definitions"] = availableDefinitions;
    }

    private void setRegParamHeader(int regParamCount)
    {
      RegParamTabHeader.Text = String.Format(getLocalString("RegistrationParametersTabFormat"), regParamCount);
    }

    /// <summary>
    /// Builds the name-to-required map, the sorted batch-type definitions and the batch's own
    /// properties as parameters. A batch property matching a definition takes its required flag and
    /// removes that definition from the available list; unknown names count as optional. Example:
    /// the type defines A (required) and B, and the batch has A=1 and C=2. The grid then shows A
    /// (required) and C, and the available list holds only B.
    /// </summary>
    private void fillRegistrationParameters(DetailedBatch batch, BatchType batchType)
    {
      var batchTypeParameterNameRequiredMap = new Dictionary<string, bool>();
      var availableDefinitions = new List<ParameterDefinition>();
      var batchParameters = new List<RegistrationParameter>();

      if (batchType != null && batchType.PropertyDefs != null)
      {
        var defintionSet = new List<ParameterDefinition>();
        foreach (RegistrationPropertyDef propertyDef in batchType.PropertyDefs)
        {
          // The indexer assignment lets a repeated name overwrite the earlier flag instead of
          // throwing.
          batchTypeParameterNameRequiredMap[propertyDef.Name] = propertyDef.IsRequired;
          defintionSet.Add(new ParameterDefinition(propertyDef.Name, propertyDef.IsRequired));
        }
        var comparer = new NaturalSortComparer();
        // Sorted with the same comparer that addDefinition uses for insertion, so the list stays
        // ordered as definitions come back.
        defintionSet.Sort((definition1, definition2) => comparer.Compare(definition1.Name, definition2.Name));
        availableDefinitions = new List<ParameterDefinition>(defintionSet);
      }

      if (batch.Properties != null)
      {
        foreach (RegistrationProperty property in batch.Properties)
        {
          bool isRequired;
          if (batchTypeParameterNameRequiredMap.TryGetValue(property.Name, out isRequired))
          {
            deleteDefinition(property.Name, availableDefinitions);
          }
          else
          {
            isRequired = false;
          }

          batchParameters.Add(new RegistrationParameter(property.Name, property.Value, isRequired));
        }
        var comparer = new NaturalSortComparer();
        batchParameters.Sort((parameter1, parameter2) => comparer.Compare(parameter1.Name, parameter2.Name));
      }

      RegParametersTable.DataSource = batchParameters;
      RegParametersTable.DataBind();
      setRegParamHeader(batchParameters.Count);

      AvailibleDefinitionsList.DataSource = availableDefinitions;
      AvailibleDefinitionsList.DataBind();
      AvailibleDefinitionsList.Visible = availableDefinitions.Count > 0;
      AvailibleDefinitionAddButton.Visible = availableDefinitions.Count > 0;

      ViewState["requiredmap"] = batchTypeParameterNameRequiredMap;
      ViewState["definitions"] = availableDefinitions;
    }

    /// <summary>
    /// Both ViewState entries are written by fillRegistrationParameters on first load, so they
    /// exist on postbacks only while view state is kept.
    /// </summary>
    private Dictionary<string, bool> getParameterMapFromViewState()
    {
      return (Dictionary<string, bool>)ViewState["requiredmap"];
    }

    private List<ParameterDefinition> getAvailableDefinitionsFromViewState()
    {
      return (List<ParameterDefinition>)ViewState["definitions"];
    }

    /// <summary>
    /// Reconstructs parameters from the posted grid rows instead of the server, which keeps unsaved
    /// value edits across postbacks. A row without the name label yields an empty name, and the
    /// required flag comes from the map, false for names the type does not define.
    /// </summary>
    private List<RegistrationParameter> getRegistrationParameters(Dictionary<string, bool> batchTypeParameterNameRequiredMap)
    {
      var parameters = new List<RegistrationParameter>();

      foreach (GridViewRow row in RegParametersTable.Rows)
      {
        string parameterName = string.Empty;
        var parameterNameLabel = row.FindControl("RegParamNameLabel") as Label;
        if (parameterNameLabel != null)
        {
          parameterName = parameterNameLabel.Text;
        }

        string parameterValue = string.Empty;
        var parameterValueTextbox = row.FindControl("regParameterValue") as TextBox;
        if (parameterValueTextbox != null)
        {
          parameterValue = parameterValueTextbox.Text;
        }

        bool isRequired;
        if (!batchTypeParameterNameRequiredMap.TryGetValue(parameterName, out isRequired))
        {
          isRequired = false;
        }

        parameters.Add(new RegistrationParameter(parameterName, parameterValue, isRequired));
      }

      return parameters;
    }

    /// <summary>
    /// Appends an up or down arrow image, with localized alternate text, to the given header cell.
    /// </summary>
    private void addSortTriangleToColumn(int column, GridViewRow headerRow, bool isAscending)
    {
      var arrow = new Image();

      arrow.ImageUrl = isAscending ?
        Resources.NonLocalizedResources.SortArrowUpImagePath : Resources.NonLocalizedResources.SortArrowDownImagePath;
      arrow.AlternateText = isAscending ?
        Resources.GlobalResources.AscendingOrder : Resources.GlobalResources.DescendingOrder;

      headerRow.Cells[column].Controls.Add(arrow);
    }

    /// <summary>
    /// Adds an empty-valued parameter when the name is non-empty and not already in the grid, then
    /// re-sorts and rebinds. A batch-type name is taken out of the available definitions even when
    /// the add is rejected, but ViewState["definitions"] is rewritten only on success. Example: the
    /// grid has A, and the user adds B, which the type marks as required. B leaves the available
    /// list, and the grid shows A and B, with B required and empty.
    /// </summary>
    private void addNewParameter(string name)
    {
      if (string.IsNullOrEmpty(name))
      {
        return;
      }
      Dictionary<string, bool> batchTypeParameterNameRequiredMap = getParameterMapFromViewState();
      List<ParameterDefinition> availableDefinitions = getAvailableDefinitionsFromViewState();

      List<RegistrationParameter> registrationParameters = getRegistrationParameters(batchTypeParameterNameRequiredMap);

      bool isRequired;
      if (batchTypeParameterNameRequiredMap.TryGetValue(name, out isRequired))
      {
        deleteDefinition(name, availableDefinitions);
      }
      else
      {
        isRequired = false;
      }

      if (canAddParameter(name, registrationParameters))
      {
        registrationParameters.Add(new RegistrationParameter(name, string.Empty, isRequired));
        ViewState["definitions"] = availableDefinitions;
        // The text box is cleared only on success, so a rejected duplicate name stays visible.
        RegParameterNameTextBox.Text = string.Empty;
      }
      var comparer = new NaturalSortComparer();
      registrationParameters.Sort((parameter1, parameter2) => comparer.Compare(parameter1.Name, parameter2.Name));
      RegParametersTable.DataSource = registrationParameters;
      RegParametersTable.DataBind();
      setRegParamHeader(registrationParameters.Count);

      AvailibleDefinitionsList.DataSource = availableDefinitions;
      AvailibleDefinitionsList.DataBind();
      AvailibleDefinitionsList.Visible = availableDefinitions.Count > 0;
      AvailibleDefinitionAddButton.Visible = availableDefinitions.Count > 0;
    }

    /// <summary>
    /// Inserts before the first name that compares greater, keeping the list ordered without
    /// re-sorting. An equal name is not added twice, and a name greater than all others is
    /// appended. Example: for a list A, C where the comparer places B between them, B is inserted
    /// at index 1.
    /// </summary>
    private void addDefinition(ParameterDefinition newDefinition, List<ParameterDefinition> availableDefinitions)
    {
      var comparer = new NaturalSortComparer();

      for (int i = 0; i < availableDefinitions.Count; i++)
      {
        int compareResult = comparer.Compare(newDefinition.Name, availableDefinitions[i].Name);
        if (compareResult == 0)
        {
          return;
        }
        if (compareResult < 0)
        {
          availableDefinitions.Insert(i, newDefinition);
          return;
        }
      }
      availableDefinitions.Add(newDefinition);
    }

    /// <summary>
    /// Trims again, then rejects empty names and exact, case-sensitive duplicates of names already
    /// in the grid.
    /// </summary>
    private bool canAddParameter(string name, List<RegistrationParameter> registrationParameters)
    {
      name = name.Trim();
      if (name == string.Empty)
      {
        return false;
      }
      foreach (RegistrationParameter parameter in registrationParameters)
      {
        if (name == parameter.Name)
        {
          return false;
        }
      }
      return true;
    }

    /// <summary>
    /// Removes only the first definition with exactly this name; an absent name leaves the list
    /// unchanged.
    /// </summary>
    private void deleteDefinition(string name, List<ParameterDefinition> availableDefinitions)
    {
      for (int i = 0; i < availableDefinitions.Count; i++)
      {
        if (name == availableDefinitions[i].Name)
        {
          availableDefinitions.RemoveAt(i);
          return;
        }
      }
    }

    /// <summary>
    /// Converts the current grid rows into server properties. The required flag is not carried
    /// over, and a null value becomes an empty string.
    /// </summary>
    private RegistrationProperty[] getRegistrationProperties()
    {
      Dictionary<string, bool> batchTypeParameterNameRequiredMap = getParameterMapFromViewState();
      List<RegistrationParameter> registrationParameters = getRegistrationParameters(batchTypeParameterNameRequiredMap);

      var properties = new RegistrationProperty[registrationParameters.Count];
      int index = 0;
      foreach (RegistrationParameter parameter in registrationParameters)
      {
        var property = new RegistrationProperty();
        property.Name = parameter.Name;
        property.Value = parameter.Value ?? string.Empty;
        properties[index] = property;
        ++index;
      }

      return properties;
    }

    /// <summary>
    /// Same header sort-arrow logic as RegParameterRowCreated, for the attachment grid.
    /// </summary>
    protected void AttachmentRowCreated(object sender, GridViewRowEventArgs e)
    {
      if (e.Row.RowType != DataControlRowType.Header)
      {
        return;
      }
      GridView senderGrid = (GridView)sender;
      if (String.IsNullOrEmpty(senderGrid.SortExpression))
      {
        return;
      }
      for (int i = 0; i < senderGrid.Columns.Count; ++i)
      {
        DataControlField column = senderGrid.Columns[i];
        if (Tools.AreNoCaseEqual(column.SortExpression, senderGrid.SortExpression))
        {
          addSortTriangleToColumn(i, e.Row, senderGrid.SortDirection == SortDirection.Ascending);
          break;
        }
      }
    }

    /// <summary>
    /// Returns without a message when the name or file is missing, or when a listed attachment
    /// already has exactly this name. Otherwise it stores the file on the server as a batch
    /// attachment immediately.
    /// </summary>
    protected void AttachmentUploadButtonClicked(object sender, EventArgs e)
    {
      if (string.IsNullOrEmpty(AttachmentNameTextBox.Text) || string.IsNullOrEmpty(AttachmentUploader.FileName))
      {
        return;
      }

      string name = AttachmentNameTextBox.Text;

      foreach (GridViewRow row in AttachmentTable.Rows)
      {
        var attachmentNameLinkButton = row.FindControl("attachmentName") as LinkButton;
        if (attachmentNameLinkButton != null && attachmentNameLinkButton.Text == name)
        {
          return;
        }
      }

      // The buffer is sized to the stream length. The loop copes with Read returning fewer bytes
      // than asked and stops if the stream ends early. Example: 10000 bytes read as 4096, 4096 and
      // 1808 move writeIndex to 4096, 8192 and then 10000.
      int fileLength = (int)AttachmentUploader.PostedFile.InputStream.Length;
      var content = new byte[fileLength];
      int bytesToRead = fileLength;
      int writeIndex = 0;
      while (bytesToRead > 0)
      {
        int numBytesRead = AttachmentUploader.PostedFile.InputStream.Read(content, writeIndex, bytesToRead);
        if (numBytesRead == 0)
          break;
        writeIndex += numBytesRead;
        bytesToRead -= numBytesRead;
      }

      var type = AttachmentType.Batch;

      ApplicationServerWrapper.AddAttachment(UserSettings.CurrentBatchId,
                                 UserSettings.CurrentDocumentId, UserSettings.CurrentPageId,
                                 name, content, type);

      AttachmentTable.DataBind();
      setAttachmentHeader();

      AttachmentNameTextBox.Text = string.Empty;
      // The server change is already stored and Cancel cannot undo it, so the Cancel button takes
      // the CloseButton resource text.
      CancelButton.Text = getLocalString("CloseButton");
    }

    /// <summary>
    /// Deletes each checked attachment on the server at once, by the name shown in its link button,
    /// then rebinds the grid and recounts.
    /// </summary>
    protected void AttachmentDeleteButtonClicked(object sender, EventArgs e)
    {
      foreach (GridViewRow row in AttachmentTable.Rows)
      {
        var isAttachmentCheckedBox = row.FindControl("isAttachmentCheckedBox") as CheckBox;
        if (isAttachmentCheckedBox != null && isAttachmentCheckedBox.Checked)
        {
          var attachmentNameLinkButton = row.FindControl("attachmentName") as LinkButton;
          if (attachmentNameLinkButton != null)
          {
            var type = AttachmentType.Batch;
            ApplicationServerWrapper.DeleteAttachment(UserSettings.CurrentBatchId,
                                      UserSettings.CurrentDocumentId, UserSettings.CurrentPageId,
                                      attachmentNameLinkButton.Text, type);
          }
        }
      }

      AttachmentTable.DataBind();
      setAttachmentHeader();
      CancelButton.Text = getLocalString("CloseButton");
    }

    /// <summary>
    /// User agents without "MSIE" receive the bytes directly as a download. For the others, a head
    /// script opens SaveAttachment.aspx in a new window, passing the ids, the type and the
    /// URL-encoded name.
    /// </summary>
    protected void SaveAttachment(object sender, CommandEventArgs e)
    {
      if (Request.UserAgent.IndexOf("MSIE") == -1)
      {
        string name = e.CommandArgument.ToString();
        var type = AttachmentType.Batch;
        var content = ApplicationServerWrapper.GetAttachment(UserSettings.CurrentBatchId,
                          UserSettings.CurrentDocumentId, UserSettings.CurrentPageId,
                          name, type);

        Response.ContentType = "application/octet-stream";
        Response.Clear();
        Response.AddHeader("Content-Disposition", "attachment;filename=" + name);
        using (var stream = new MemoryStream(content))
        {
          stream.WriteTo(Response.OutputStream);
        }
        // Ends the response so no page markup follows the file bytes.
        Response.End();
      }
      else
      {
        string name = e.CommandArgument.ToString();
        var script = new HtmlGenericControl("script");
        script.Attributes.Add("type", "text/javascript");
        script.InnerHtml = string.Format(
          "$(window.open('SaveAttachment.aspx?batchId={0}&documentId={1}&pageId={2}&type={3}&name={4}', '_blank'));",
          UserSettings.CurrentBatchId, UserSettings.CurrentDocumentId, UserSettings.CurrentPageId, (int)AttachmentType.Batch,
          HttpUtility.UrlEncode(name));
        Header.Controls.Add(script);
      }
    }

    /// <summary>
    /// Counts batch attachments on the server using the query-string batch id, with 0 for document
    /// and page, and writes the count into the tab header. It is called after each bind of the
    /// attachment grid.
    /// </summary>
    private void setAttachmentHeader()
    {
      int batchId = int.Parse(Request.QueryString["batchId"]);
      int attachmentCount = ApplicationServerWrapper.GetAttachmentCount(batchId, 0, 0, AttachmentType.Batch);
      AttachmentTabHeader.Text = String.Format(getLocalString("AttachmentsTabFormat"), attachmentCount);
    }
  }
}
