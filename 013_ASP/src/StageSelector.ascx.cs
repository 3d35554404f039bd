/*
 * Lists the current project's processing stages in one of two modes. Simple mode uses a
 * single-choice dropdown keyed by stage Type. Advanced mode uses a check box list keyed by row Id,
 * with a button that selects or clears every box. The mode is kept in view state, defaults to
 * simple, and is read on the first request to decide which control is shown and filled. StageType
 * and StageIds read and write those controls, and each returns an empty string to mean no
 * filtering.
 */
using System;
using System.Web;
using System.Web.Profile;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Data;
using ASP;

/// <summary>
/// Processing stage selector with a simple (dropdown) and an advanced (check box list) mode
/// </summary>
public partial class StageSelector : System.Web.UI.UserControl
{

    #region Properties

    /// <summary>
    /// IsSimpleMode - flag that indicates simple or advanced mode will be apply 
    /// to the StageSelector control. This property must be set before Page_Load 
    /// methode call
    /// </summary>
    public bool IsSimpleMode
    {
        // With no stored value the mode is simple; Page_Load reads it only on the first request,
        // so it has to be set before that load.
        get
        {
            if (ViewState["IsSimpleMode"] != null)
                return (bool)ViewState["IsSimpleMode"];
            else
                return true;
        }
        set
        {
            ViewState["IsSimpleMode"] = value;
        }
    }

    public string StageType
    {
        get
        {
            // A selected "-1" is reported as an empty string, and assigning null or empty selects
            // "-1" again.
            return (stagesList.SelectedValue != (-1).ToString()) ? stagesList.SelectedValue : String.Empty;
        }
        set
        {
            stagesList.SelectedValue = !String.IsNullOrEmpty(value) ? value : (-1).ToString();
        }
    }
    public string StageIds
    {
        get
        {
            // Example: boxes 3 and 5 checked and 8 unchecked give "3;5"; all boxes checked give an
            // empty string. No boxes checked, or an empty list, also gives an empty string.
            string retVal = String.Empty;
            bool allS = true;
            foreach (ListItem item in cblStageList.Items)
            {                
                if (item.Selected)
                    retVal += ((!String.IsNullOrEmpty(retVal)) ? ";" : String.Empty) + item.Value;
                else
                    allS = false;
            }
            return (allS ? String.Empty : retVal);
        }
        set
        {
            // Null or empty leaves the boxes as they are; otherwise "1;4" checks items 1 and 4 and
            // clears every other box, matching case-insensitively.
            if (!String.IsNullOrEmpty(value))
            {
                string[] values = value.Split(';');
                foreach (ListItem item in cblStageList.Items)
                    item.Selected = Array.Exists(values, id => String.Equals(id, item.Value, StringComparison.InvariantCultureIgnoreCase));
            }
        }
    }
    #endregion
    /// <summary>
    /// Changed only by the select/deselect button, not by single box clicks; it defaults to true to
    /// match the first fill, where every box starts checked.
    /// </summary>
    private bool isSelectAll
    {
        get
        {
            if (ViewState["isSelectAll"] != null)
                return (bool)ViewState["isSelectAll"];
            else
                return true;
        }
        set { ViewState["isSelectAll"] = value; }

    }
    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            // Visibility is set once on the first request and kept through view state on later
            // postbacks.
            stagesList.Visible = IsSimpleMode;
            divAdvMode.Visible = !IsSimpleMode;
            fillStagesList(Configuration.CurrentConnectionString);
        }
    }

    private void fillStagesList(String connString)
    {
        DataTable stages = SqlDBManager.GetProcessingStages(connString, Configuration.CurrentProjectId);
        foreach (DataRow row in stages.Rows)
        {
            int id = SqlDBManager.ColumnToInt(row["Type"]);
            int rowId = SqlDBManager.ColumnToInt(row["Id"]);
            ListItem item=null;
            // The two modes store different values: stage Type for the dropdown and row Id for the
            // check boxes, so StageType and StageIds return different kinds of numbers.
            if (IsSimpleMode)
            {
                item = new ListItem(ResourceHelper.LoadStageName
                    (id, Convert.ToString(row["Name"])), id.ToString());
                stagesList.Items.Add(item);
            }
            else
            {
                item = new ListItem(ResourceHelper.LoadStageName
                    (id, Convert.ToString(row["Name"])), rowId.ToString());
                item.Selected = true;
                cblStageList.Items.Add(item);
            }

        }
        // Runs in both modes; in advanced mode stagesList has received no items from this loop.
        Utility.FillAllItemsToolTips(stagesList);
    }
    protected void btnSelectDeselectAll_Click(object sender, EventArgs e)
    {
        // Flips the flag before applying it: the first click turns the default true into false and
        // clears every box, and the button text then offers the opposite action.
        isSelectAll = !isSelectAll;
        foreach (ListItem item in cblStageList.Items)
        {
            item.Selected = isSelectAll;
        }
        btnSelectDeselectAll.Text = ResourceHelper.
            LoadResString((isSelectAll) ? "DESELECT_ALL_STAGES_ITEM" : "SELECT_ALL_STAGES_ITEM");
    }

    #region Properties

    protected DefaultProfile Profile
    {
        get { return (DefaultProfile)Context.Profile; }
    }
    protected global_asax ApplicationInstance
    {
        get { return (global_asax)Context.ApplicationInstance; }
    }

    #endregion
}
