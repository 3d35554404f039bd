/*
 * Fills two dropdowns once, on the first request: operators from the database and localized
 * processing stages, each with a leading "all" item whose value is "-1". Choosing an operator runs
 * ddlOperatorsList_SelectedIndexChanged. It enables or disables the "all stages" entry and raises
 * SelectedOperatorChange with the new operator value. Page_Load calls that handler once after
 * binding, so the starting state follows the same rule and the event is also raised during the
 * first load. Public properties read the current selections, and Width sizes both lists together.
 */
using System;
using System.Web;
using System.Web.Profile;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Data;
using ASP;

/// <summary>
/// Selector for operators list and processing stages list, fires event if operator changes
/// </summary>
public partial class OperatorStageSelector : System.Web.UI.UserControl
{
    /// <summary>
    /// Subscribers get this control and the operator dropdown's selected value, which is "-1" when
    /// the all-operators item is chosen.
    /// </summary>
    public delegate void SelectedOperatorChangeEventHandler(object sender, string newSelectedValue);
    public event SelectedOperatorChangeEventHandler SelectedOperatorChange;

    #region Properties

    protected DefaultProfile Profile
    {
        get { return (DefaultProfile)Context.Profile; }
    }
    protected global_asax ApplicationInstance
    {
        get { return (global_asax)Context.ApplicationInstance; }
    }
    public string SelectedOperatorId
    {
        get { return ddlOperatorsList.SelectedValue; }
    }
    public string SelectedStageType
    {
        get { return ddlStagesList.SelectedValue; }
    }
    public string SelectedOperatorName 
    {
        get { return ddlOperatorsList.SelectedItem.Text; }
    }
    public string SelectedStageName
    {
        get { return ddlStagesList.SelectedItem.Text; }
    }

    /// <summary>
    /// The getter reads only the operators list; it still speaks for both because the setter always
    /// assigns the same width to each.
    /// </summary>
    public Unit Width
    {
        get { return ddlOperatorsList.Width; }
        set 
        {
            ddlOperatorsList.Width = value;
            ddlStagesList.Width = value;
        }
    }
    #endregion

    protected void Page_Load(object sender, EventArgs e)
    {
        // Lists are bound only on the first request; on postbacks their items and selection come
        // back through view state, and rebinding here would reset what the user chose.
        if (!this.IsPostBack)
        {
            // Fill the dropdown with the operators list
            ddlOperatorsList.DataSource = SqlDBManager.GetUsers(Configuration.CurrentConnectionString);
            ddlOperatorsList.DataTextField = "Name";
            ddlOperatorsList.DataValueField = "Id";
            ddlOperatorsList.DataBind();            
            // Inserted after DataBind because binding replaces the items; placing it at index 0
            // makes it the default selection, and its "-1" value is what the change handler and
            // callers test for.
            ListItem allUsersItem = new ListItem(ResourceHelper.LoadResString("ALL_USERS_ITEM") , "-1");
            ddlOperatorsList.Items.Insert(0, allUsersItem);          

            // Fill the list with the processing types 
            DataTable dt = SqlDBManager.GetOperatorsProcessingStages(Configuration.CurrentConnectionString);
            ResourceHelper.LocalizeStageTypeTable(dt);
            ddlStagesList.DataSource = dt;                      
            ddlStagesList.DataTextField = "Name";
            ddlStagesList.DataValueField = "Type";
            ddlStagesList.DataBind();

            // Runs before the all-stages item is inserted, so that item is not among the entries
            // it handles.
            Utility.FillAllItemsToolTips(ddlStagesList);
            ListItem allProcessingsItem = new ListItem(ResourceHelper.LoadResString("ALL_STAGES_ITEM"), "-1");
            ddlStagesList.Items.Insert(0, allProcessingsItem);            

            // Make "all stages" line disabled if the "all users" line selected
            ddlOperatorsList_SelectedIndexChanged(this, null);
        }
    }
    #region events handlers

    protected void ddlOperatorsList_SelectedIndexChanged(object sender, EventArgs e)
    {
        // Items[0] is the all-stages entry added in Page_Load, so combining "all operators" with
        // "all stages" is not offered.
        if (ddlOperatorsList.SelectedValue == "-1")        
            ddlStagesList.Items[0].Enabled = false;
        else        
            ddlStagesList.Items[0].Enabled = true;
        // The null check covers the case where nothing has subscribed, such as when this runs from
        // Page_Load.
        if (SelectedOperatorChange != null)
            SelectedOperatorChange(this, ddlOperatorsList.SelectedValue);
    }

    #endregion
}
