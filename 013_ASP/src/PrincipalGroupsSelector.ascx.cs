/*
 * A user control that edits the set of groups assigned to one principal. On the first request it
 * loads the principal's groups into a DataTable kept in ViewState and keyed by Id, binds it to
 * groupsView, and builds a checkbox list of all groups except the principal's child groups.
 * Deleting a row or confirming the checkbox panel changes that table in place, rebinds both grids
 * and raises GroupsListChange with every current group id. PrincipalId must be set before the
 * first Page_Load, because both loading queries use it. Nothing here writes to the database;
 * handlers of the event receive the new id list.
 */
using System;
using System.Data;
using System.Configuration;
using System.Collections;
using System.Collections.Generic;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using AjaxControlToolkit;


public partial class PrincipalGroupsSelector : System.Web.UI.UserControl
{
    /// <summary>
    /// The array passed carries every group id now in GroupsList, not just the added or removed
    /// ones.
    /// </summary>
    public delegate void GroupsListChangeEventHandler(object sender, int[] newGorupIds);
    public event GroupsListChangeEventHandler GroupsListChange;
    #region properties
    public int PrincipalId
    {
        // Returns 0 when no id has been stored yet.
        get
        {
            if (ViewState["principalId"] != null)
                return (int)ViewState["principalId"];
            else
                return 0;
        }
        set { ViewState["principalId"] = value; }
    }
    public DataTable GroupsList
    {
        get
        {
            if (ViewState["GroupsList"] != null)
                return (DataTable)ViewState["GroupsList"];
            else
                return null;
        }
        // Id becomes the primary key so that Rows.Find and Rows.Contains work by group id; a null
        // table throws here, and duplicate Ids make setting the key throw.
        set {
            value.PrimaryKey = new DataColumn[] { value.Columns["Id"] };
        ViewState["GroupsList"] = value; }
    }
    #endregion
    protected void Page_Load(object sender, EventArgs e)
    {
        // Later postbacks rely on the table held in ViewState rather than querying again.
        if (!Page.IsPostBack)
        {
            GroupsList = SqlDBManager.GetPrincipalGroups(Configuration.CurrentConnectionString, PrincipalId);
            loadData();
        }
    }

    #region functions

    private void loadData()
    {
        groupsView.DataSource = GroupsList;
        groupsView.DataBind();
        prepareSelectedList();
    }
    #endregion
    #region listing

    protected void groupsView_Sorting(object sender, GridViewSortEventArgs e)
    {
        if (GroupsList != null)
        {
            // The grid binds through DefaultView, so this sort decides row order; clicking Name
            // twice gives "Name ASC" and then "Name DESC".
            GroupsList.DefaultView.Sort = e.SortExpression + " " + getSortDirection(e.SortExpression);
            groupsView.DataSource = GroupsList;
            groupsView.DataBind();
        }
    }
    /// <summary>
    /// Returns DESC only when the same column was last sorted ASC; a new column, or a repeat after
    /// DESC, gives ASC, and both values are saved for the next click.
    /// </summary>
    private string getSortDirection(string column)
    {
        String sortDirection = "ASC";

        String sortExpression = ViewState["SortExpression"] as string;
        if (sortExpression != null)
        {
            if (sortExpression == column)
            {
                String lastDirection = ViewState["SortDirection"] as string;
                if ((lastDirection != null) && (lastDirection == "ASC"))
                {
                    sortDirection = "DESC";
                }
            }
        }

        ViewState["SortDirection"] = sortDirection;
        ViewState["SortExpression"] = column;

        return sortDirection;
    }
    #endregion
    protected void btnDelete_Click(object sender, EventArgs e)
    {
        // CommandArgument holds the group Id of the clicked row, which is found through the
        // primary key set in GroupsList.
        int id  = int.Parse(((LinkButton)sender).CommandArgument);
        GroupsList.Rows.Remove(GroupsList.Rows.Find(id));
        groupsView.DataSource = GroupsList;
        groupsView.DataBind();
        prepareSelectedList();
        sendGroupsListChangeEvent();
    }

    /// <summary>
    /// Queries all groups and the principal's child groups on every call, then lists each group
    /// that is not a child group, checked when it is already in GroupsList.
    /// </summary>
    private void prepareSelectedList()
    {
        DataTable groups = SqlDBManager.GetGroups(Configuration.CurrentConnectionString);
        DataTable availableGroups = new DataTable("selecting");
        availableGroups.Columns.Add("Checked", typeof(bool));
        availableGroups.Columns.Add("Id", typeof(int));
        availableGroups.Columns.Add("Name", typeof(string));
        availableGroups.Columns.Add("FullName", typeof(string));

        DataTable childGroups = SqlDBManager.GetAllChildGroups(Configuration.CurrentConnectionString, PrincipalId);
        childGroups.PrimaryKey = new DataColumn[] { childGroups.Columns["Id"] };
        foreach (DataRow groupRow in groups.Rows)
        {
            // A group that is a child of this principal is left out entirely, even if GroupsList
            // holds it.
            if (!childGroups.Rows.Contains(groupRow["Id"]))
            {
                bool cheched = GroupsList.Rows.Contains(groupRow["Id"]);
                availableGroups.Rows.Add(cheched, groupRow["Id"], groupRow["Name"], groupRow["FullName"]);
            }
        }
        availableGroups.DefaultView.Sort = "Name";
        // ToTable copies the rows in Name order, so the grid shows them alphabetically.
        availableGroups = availableGroups.DefaultView.ToTable();
        selectedGroupsView.DataSource = availableGroups;
        selectedGroupsView.DataBind();
    }

    /// <summary>
    /// Checked rows missing from GroupsList are added and unchecked rows present in it are removed;
    /// groups not listed in the panel stay as they are.
    /// </summary>
    protected void btnPanelOk_Click(object sender, EventArgs e)
    {
        bool changed = false;
        foreach (GridViewRow row in selectedGroupsView.Rows)
        {
            int groupId = SqlDBManager.ColumnToInt(((IDictionary)selectedGroupsView.DataKeys[row.RowIndex].Values)["Id"]);
            bool cheched = ((CheckBox)row.FindControl("chkSelected")).Checked;
            if (cheched)
            {
                if (!GroupsList.Rows.Contains(groupId))
                {
                    changed = true;
                    // Values are positional, so GroupsList's columns must be in the order id,
                    // name, description.
                    GroupsList.Rows.Add(((IDictionary)selectedGroupsView.DataKeys[row.RowIndex].Values)["Id"],
                        SqlDBManager.GetGroupName(groupId, Configuration.CurrentConnectionString),
                        SqlDBManager.GetGroupDescription(groupId, Configuration.CurrentConnectionString));
                }
            }
            else
            {
                if (GroupsList.Rows.Contains(groupId))
                {
                    changed = true;
                    GroupsList.Rows.Remove(GroupsList.Rows.Find(groupId));
                }

            }
        }
        groupsView.DataSource = GroupsList;
        groupsView.DataBind();
        prepareSelectedList();
        // Only raised when a row was added or removed, unlike a delete, which always raises it.
        if (changed)
            sendGroupsListChangeEvent();
    }

    private void sendGroupsListChangeEvent()
    {
        // With no subscribers the id list is not built at all.
        if (GroupsListChange != null)
        {
            List<int> groupIds = new List<int>();
            foreach (DataRow row in GroupsList.Rows)
            {
                groupIds.Add(Convert.ToInt32(row["Id"]));
            }
            GroupsListChange(this, groupIds.ToArray());
        }
    }

    protected void btnPanelCancel_Click(object sender, EventArgs e)
    {
        // Rebuilding from GroupsList drops any checkbox changes that were not confirmed.
        prepareSelectedList();
    }

}
