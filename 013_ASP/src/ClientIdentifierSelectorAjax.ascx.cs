using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

/// <summary>
/// The three radio buttons share one group, so at most one criterion holds a value and the others
/// return null.
/// </summary>
public class ClientIdentifierSelectorAjax : System.Web.UI.UserControl
{
    #region Controls

    protected Literal litCriterion;
    protected RadioButton rbtnSourseImage;
    protected DropDownList ddlSourseImage;
    protected RadioButton rbtnBatchType;
    protected DropDownList ddlBatchType;
    protected RadioButton rbtnRegParam;
    protected TextBox txtParamName;
    protected Literal litValue;
    protected TextBox txtParamValue;
    protected CheckBox chkBatchTypeDetails;
    protected CheckBox chkDocumentTypeDetails;
    protected AjaxControlToolkit.AutoCompleteExtender autoParamName;
    protected AjaxControlToolkit.AutoCompleteExtender autoParamValue;

    #endregion
    #region Fields

    private int projectId = -1;

    #endregion
    #region Properties

    /// <summary>
    /// Gets or sets the project id.
    /// </summary>
    /// <value>The project id.</value>
    public int ProjectId
    {
        get { return projectId; }
        // Setting this rebinds the lists at once, so later options such as
        // IsLoadAllItemsItemInList should be set first.
        set
        {
            projectId = value;
            reloadData();
        }
    }

    /// <summary>
    /// Gets a value indicating whether this instance is batch type details selector.
    /// </summary>
    /// <value>
    /// <c>true</c> if this instance is batch type details selector; otherwise, <c>false</c>.
    /// </value>
    public bool IsBatchTypeDetailsSelector
    {
        get { return chkBatchTypeDetails.Visible; }

        // Only one of the two details check boxes is shown at a time.
        set 
        { 
            chkBatchTypeDetails.Visible = value;
            chkDocumentTypeDetails.Visible = !value;
        }
    }

    /// <summary>
    /// Gets or sets a value indicating whether this 
    /// instance is load ALL items item in list.
    /// </summary>
    /// <value>
    /// <c>true</c> if this instance is load ALL items item in list; 
    /// otherwise, <c>false</c>.
    /// </value>
    public bool IsLoadAllItemsItemInList
    {
        get
        {
            // With nothing stored in ViewState the all-items entry is included.
            if (ViewState["IsLoadAllItemsItemInList"] == null)
            {
                return true;
            }
            else
            {
                return (bool)ViewState["IsLoadAllItemsItemInList"];
            }
        }
        set { ViewState["IsLoadAllItemsItemInList"] = value; }
    }

    /// <summary>
    /// Gets the source image path.
    /// </summary>
    /// <value>The source image path.</value>
    public string SourceImagePath
    {
        get
        {
            if (rbtnSourseImage.Checked)
            {
                return ddlSourseImage.SelectedValue;
            }
            return null;
        }
    }

    /// <summary>
    /// Gets the name of the source image path.
    /// </summary>
    /// <value>The name of the source image path.</value>
    public string SourceImagePathName
    {
        get
        {
            if (rbtnSourseImage.Checked)
            {
                // Throws if the list has no selected item; BatchTypeName guards against an empty
                // list but this does not.
                return ddlSourseImage.SelectedItem.Text;
            }
            return null;
        }
    }

    /// <summary>
    /// Gets the batch type id.
    /// </summary>
    /// <value>The batch type id.</value>
    public string BatchTypeId
    {
        get
        {
            if (rbtnBatchType.Checked)
            {
                return ddlBatchType.SelectedValue;
            }
            return null;
        }
    }

    /// <summary>
    /// Gets the name of the batch type.
    /// </summary>
    /// <value>The name of the batch type.</value>
    public string BatchTypeName
    {
        get
        {
            if (rbtnBatchType.Checked && ddlBatchType.Items.Count > 0)
            {
                return ddlBatchType.SelectedItem.Text;
            }
            return null;
        }
    }

    /// <summary>
    /// Gets the name of the batch parameter.
    /// </summary>
    /// <value>The name of the batch parameter.</value>
    public string BatchParameterName
    {
        get
        {
            if (rbtnRegParam.Checked && !string.IsNullOrEmpty(txtParamName.Text))
            {
                return txtParamName.Text;
            }
            return null;
        }
    }

    /// <summary>
    /// Gets the value of the batch parameter.
    /// </summary>
    /// <value>The value of the batch parameter.</value>
    public string BatchParameterValue
    {
        get
        {
            if (rbtnRegParam.Checked && !string.IsNullOrEmpty(txtParamValue.Text))
            {
                // Angle brackets are stripped and the result trimmed, since typed text is compared
                // against the resource text. For "<All>" the match is "All".
                string tmpTranslatedName = ResourceHelper.LoadResString("ALL_VALUES_ITEM").Replace('<', ' ').Replace('>', ' ').Trim();
                if (!txtParamValue.Text.Equals(tmpTranslatedName, StringComparison.InvariantCultureIgnoreCase))
                {
                    return txtParamValue.Text;
                }
                else
                {
                    // Picking the all-values entry becomes "-1", the same marker the lists use for
                    // all; the shown text stays in BatchParameterValueName.
                    return "-1";
                }
            }
            return null;
        }
    }

    /// <summary>
    /// Gets the value of the batch parameter.
    /// </summary>
    /// <value>The value of the batch parameter.</value>
    public string BatchParameterValueName
    {
        get
        {
            if (rbtnRegParam.Checked && !string.IsNullOrEmpty(txtParamValue.Text))
            {
                return txtParamValue.Text;
            }
            return null;
        }
    }

    /// <summary>
    /// Gets a value indicating whether this
    /// instance is batch type details.
    /// </summary>
    /// <value>
    /// <c>true</c> if this instance is batch type details;
    /// otherwise, <c>false</c>.
    /// </value>
    public bool IsBatchTypeDetails
    {
        get { return chkBatchTypeDetails.Checked; }
    }

    /// <summary>
    /// Gets a value indicating whether this 
    /// instance is document type details.
    /// </summary>
    /// <value>
    /// <c>true</c> if this instance is document 
    /// type details; otherwise, <c>false</c>.
    /// </value>
    public bool IsDocumentTypeDetails
    {
        get { return chkDocumentTypeDetails.Checked; }
    }

    #endregion

    #region Event Handler
    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            loadData();
            resetControlsEnabledState();
        }
    }
    #endregion

    #region Events Handlers
    protected void GroupRBtns_CheckedChanged(object sender, EventArgs e)
    {
        resetControlsEnabledState();
    }

    protected void txtParamName_TextChanged(object sender, EventArgs e)
    {
        // the value suggestions follow the typed parameter name (autoParamName's key is the project id)
        autoParamValue.ContextKey = string.Format("{0} {1}", autoParamName.ContextKey, txtParamName.Text);
    }
    #endregion

    #region Helpers
    /// <summary>
    /// Called from the ProjectId setter, so it can run before Page_Load and again on postback.
    /// </summary>
    private void reloadData()
    {
        loadData();
        resetControlsEnabledState();
    }

    private void loadData()
    {
        // Each call binds again with AppendDataBoundItems on, so the list is cleared first to keep
        // a second call from adding the batch types a second time.
        ListItem li = null;
        // Load BatchTypes 
        ddlBatchType.Items.Clear();
        ddlBatchType.DataSource = SqlDBManager.GetAllBatchTypes(Configuration.CurrentConnectionString, projectId);
        ddlBatchType.DataTextField = "Name";
        ddlBatchType.DataValueField = "Id";
        ddlBatchType.DataBind();
        if (IsLoadAllItemsItemInList)
        {
            li = new ListItem(ResourceHelper.LoadResString("ALL_BATCH_TYPES_ITEM"), "-1");
            // Placed at index 0 after binding so it stays on top.
            ddlBatchType.Items.Insert(0, li);
        }
        
        // AutoCompliteExtenders
        autoParamName.ContextKey = projectId.ToString();
        // The context key is the project id and the parameter name joined by a space, e.g. "7
        // Invoice". The name box posts back when changed, and txtParamName_TextChanged renews it.
        autoParamValue.ContextKey = string.Format("{0} {1}", projectId, txtParamName.Text);
        if (IsLoadAllItemsItemInList)
        {
            // The web method is chosen to match whether an all-items entry is wanted, keeping the
            // value suggestions in line with the list.
            autoParamValue.ServiceMethod = "GetParamValuesWithAllItem";
        }
        else
        {
            autoParamValue.ServiceMethod = "GetParamValues";
        }
    }

    /// <summary>
    /// Disables everything first so that only the checked criterion's inputs are enabled. If no
    /// button is checked, all stay off.
    /// </summary>
    private void resetControlsEnabledState()
    {
        ddlBatchType.Enabled = false;
        ddlSourseImage.Enabled = false;
        txtParamName.Enabled = false;
        txtParamValue.Enabled = false;
        chkBatchTypeDetails.Enabled = true;

        if (rbtnSourseImage.Checked)
        {
            ddlSourseImage.Enabled = true;
        }
        else if (rbtnBatchType.Checked)
        {
            ddlBatchType.Enabled = true;
            // Batch type details make no sense when filtering by a single batch type, so the box
            // is also unchecked to keep a stale value from being read.
            chkBatchTypeDetails.Enabled = false;
            chkBatchTypeDetails.Checked = false;
        }
        else if (rbtnRegParam.Checked)
        {
            txtParamName.Enabled = true;
            txtParamValue.Enabled = true;
        }
    }
    #endregion
}
