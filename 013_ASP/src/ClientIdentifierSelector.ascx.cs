/*
 * A user control that lets the user pick one of three filters (source image, batch type, or a
 * batch parameter with a value) through radio buttons, and exposes the chosen values through
 * read-only properties. Each of those properties returns null unless its own radio button is
 * checked. On the first request, and again whenever ProjectId is set, batch types and batch
 * parameters for the project are read through SqlDBManager and bound to the dropdowns. The
 * parameter-value list is then refilled for the selected parameter, and resetControlsEnabledState
 * enables only the inputs that belong to the checked radio button. IsLoadAllItemsItemInList
 * decides whether a "-1" all-items entry is put first in the lists, so set it before ProjectId.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class ClientIdentifierSelector : System.Web.UI.UserControl
{

    #region HTML-Controls

    // ReSharper disable InconsistentNaming
    protected System.Web.UI.WebControls.Literal litCriterion;
    // ReSharper restore InconsistentNaming

    protected System.Web.UI.WebControls.RadioButton rbtnSourseImage;
    protected System.Web.UI.WebControls.DropDownList ddlSourseImage;

    protected System.Web.UI.WebControls.RadioButton rbtnBatchType;
    protected System.Web.UI.WebControls.DropDownList ddlBatchType;

    protected System.Web.UI.WebControls.RadioButton rbtnRegParam;
    protected System.Web.UI.WebControls.DropDownList ddlRegParameter;

    // ReSharper disable InconsistentNaming
    protected System.Web.UI.WebControls.Literal litValue;
    // ReSharper restore InconsistentNaming
    
    protected System.Web.UI.WebControls.DropDownList ddlRegParameterValue;

    /// <summary>
    /// Only one of these two checkboxes is visible at a time; IsBatchTypeDetailsSelector switches
    /// between them.
    /// </summary>
    protected System.Web.UI.WebControls.CheckBox chkBatchTypeDetails;
    protected System.Web.UI.WebControls.CheckBox chkDocumentTypeDetails;
    #endregion

    new protected System.Web.Profile.DefaultProfile Profile
    {
        get { return (System.Web.Profile.DefaultProfile)this.Context.Profile; }
    }

    new protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)this.Context.ApplicationInstance; }
    }

    /// <summary>
    /// ProjectId
    /// </summary>
    private int projectId=-1;
    /// <summary>
    /// Setting this rebinds the lists at once with the new id. If it is never set, the first
    /// Page_Load queries with the default of -1.
    /// </summary>
    public int ProjectId
    {
        get
        {
            return projectId;
        }
        set
        {
            projectId = value;
            reloadData();
        }
    }

    public bool IsBatchTypeDetailsSelector
    {
        get
        {
            return chkBatchTypeDetails.Visible;
        }
        set
        {
            // The two checkboxes are shown exclusively, so the getter only has to read the
            // batch-type box.
            chkBatchTypeDetails.Visible = value;
            chkDocumentTypeDetails.Visible  = !value;
        }
    }

    public bool IsLoadAllItemsItemInList
    {
        get
        {
            // With no entry stored, the default is true, so lists get the all-items entry unless a
            // caller turns it off. The value is kept in ViewState so it survives postbacks.
            if (ViewState["IsLoadAllItemsItemInList"] == null)
            {
                return true;
            }
            return (bool)ViewState["IsLoadAllItemsItemInList"];
        }
        set
        {
            ViewState["IsLoadAllItemsItemInList"] = value;
        }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        // Binding happens only on the first request. On postbacks the dropdowns keep their items
        // and the user's selections through view state.
        if(!IsPostBack)
        {
            loadData();
            resetControlsEnabledState();
        }
    }

    /// <summary>
    /// Re-applies which inputs are enabled after a radio button change wired to this handler.
    /// </summary>
    protected void GroupRBtns_CheckedChanged(object sender, EventArgs e)
    {
        resetControlsEnabledState();
    }

    /// <summary>
    /// Return's control valueed which is: SorceImageName (NOT IMAGENAME!)
    /// </summary>
    public string SourceImagePath
    {
        get
        {
            // The null result lets callers tell which filter was chosen by checking which of these
            // properties is non-null.
            if (rbtnSourseImage.Checked)
            {
                return ddlSourseImage.SelectedValue;
            }
            return null;
        }
    }

    /// <summary>
    /// Return's control valueed which is: SorceImageName (NOT IMAGENAME!)
    /// </summary>
    public string SourceImagePathName
    {
        get
        {
            if (rbtnSourseImage.Checked)
            {
                return ddlSourseImage.SelectedItem.Text;
            }
            return null;
        }
    }

    public string BatchTypeId
    {
        get
        {
            if (rbtnBatchType.Checked)
            {
                // The value is "-1" when the all-items entry is selected.
                return ddlBatchType.SelectedValue; 
            }
            return null; 
        }
    }

    public string BatchTypeName
    {
        get
        {
            if (rbtnBatchType.Checked)
            {
                // This guard is needed because SelectedItem is null when the list has no items.
                if (ddlBatchType.Items.Count > 0)
                {
                    return ddlBatchType.SelectedItem.Text; 
                }
            }
            return null; 
        }
    }

    /// <summary>
    /// Returns batch parameter name
    /// </summary>
    public string BatchParameterName
    {
        get
        {
            if (rbtnRegParam.Checked)
            {
                return ddlRegParameter.SelectedValue;
            }
            return null; 
        }
    }

    public string BatchParameterValue
    {
        get
        {
            if (rbtnRegParam.Checked)
            {
                return ddlRegParameterValue.SelectedValue;
            }
            return null; 
        }
    }

    public string BatchParameterValueName
    {
        get
        {
            if (rbtnRegParam.Checked)
            {
                if (ddlRegParameterValue.Items.Count > 0)
                {
                    return ddlRegParameterValue.SelectedItem.Text;
                }
            }
            return null; 
        }
    }

    /// <summary>
    /// Returns flag value - If user check zheat result must include Batch Types details
    /// </summary>
    public bool IsBatchTypeDetails
    {
        get
        {
            return chkBatchTypeDetails.Checked;
        }
    }

    /// <summary>
    /// Returns flag value - If user check zheat result must include Document Types details
    /// </summary>
    public bool IsDocumentTypeDetails
    {
        get
        {
            return chkDocumentTypeDetails.Checked;
        }
    }

    private void reloadData()
    {
        loadData();
        resetControlsEnabledState();
    }

    private void loadData()
    {
        // Batch types show their Name, while Id becomes the value returned by BatchTypeId.
        ddlBatchType.DataSource = SqlDBManager.GetAllBatchTypes(Configuration.CurrentConnectionString, projectId);
        ddlBatchType.DataTextField = "Name";
        ddlBatchType.DataValueField = "Id";
        ddlBatchType.DataBind();

        ListItem allBatchTypesItem = null;
       // The entry is inserted after DataBind so the bind does not replace it. At index 0 it
       // becomes the default selection: with types A (Id 5) and B (Id 7), the list is [All(-1),
       // A(5), B(7)] and SelectedValue is "-1".
       if(IsLoadAllItemsItemInList)
       {
           allBatchTypesItem = new ListItem(ResourceHelper.LoadResString("ALL_BATCH_TYPES_ITEM"),"-1");
           ddlBatchType.Items.Insert(0, allBatchTypesItem);
       }

        ddlRegParameter.DataSource = SqlDBManager.GetAllBatchParameters(Configuration.CurrentConnectionString, projectId);
        ddlRegParameter.DataTextField = "Name";
        // Text and value are both Name, so BatchParameterName returns the parameter's name itself.
        ddlRegParameter.DataValueField = "Name";
        ddlRegParameter.DataBind();

        // The values depend on which parameter is selected, which right after binding is the first
        // one in the list.
        reLoadBatchParameterValuesList(ddlRegParameter.SelectedValue);
    }

    private void reLoadBatchParameterValuesList(string newBatchParameterName)
    {
        // Removes the previous parameter's values, including any all-values entry inserted
        // earlier.
        ddlRegParameterValue.Items.Clear();

        // The query uses the parameter currently selected in ddlRegParameter together with the
        // project id.
        ddlRegParameterValue.DataSource = SqlDBManager.GetAllBatchParameterValues(Configuration.CurrentConnectionString, ddlRegParameter.SelectedValue, projectId);
        ddlRegParameterValue.DataTextField = "Name";
        ddlRegParameterValue.DataValueField = "Name";
        ddlRegParameterValue.DataBind();

        if (IsLoadAllItemsItemInList)
        {
            ListItem allValues = new ListItem(ResourceHelper.LoadResString("ALL_VALUES_ITEM"), "-1");
            ddlRegParameterValue.Items.Insert(0, allValues);
        }
    }

    /// <summary>
    /// Reset state of all controls 
    /// </summary>
    private void resetControlsEnabledState()
    {
        // Every dropdown is disabled first and only the checked option's inputs are re-enabled, so
        // with no radio button checked all of them stay disabled.
        ddlBatchType.Enabled = false;
        ddlSourseImage.Enabled = false;

        ddlRegParameter.Enabled = false;
        ddlRegParameterValue.Enabled = false;
        
        chkBatchTypeDetails.Enabled = true;

        if (rbtnSourseImage.Checked)
        {
            ddlSourseImage.Enabled = true;
        }
        else if(rbtnBatchType.Checked)
        {
            ddlBatchType.Enabled = true;
            // In batch-type mode the batch-type details box is cleared and locked, so
            // IsBatchTypeDetails reads false there.
            chkBatchTypeDetails.Enabled = false;
            chkBatchTypeDetails.Checked = false;
        }
        else if(rbtnRegParam.Checked)
        {
            ddlRegParameter.Enabled = true;
            ddlRegParameterValue.Enabled = true;
        }
    }

    /// <summary>
    /// Keeps the value list in step with the newly chosen parameter.
    /// </summary>
    protected void ddlRegParameter_SelectedIndexChanged(object sender, EventArgs e)
    {
        reLoadBatchParameterValuesList(ddlRegParameter.SelectedValue);
    }
}
