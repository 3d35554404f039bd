/*
 * Lets a user pick which users belong to a principal, showing the current members in usersView and
 * a modal, pageable checkbox grid of all users in selectedUsersView. The member list lives in view
 * state as a DataTable keyed on Id, so every handler reads and rewrites it across postbacks. On
 * the first request Page_Load fills that list from the principal's group unless a caller already
 * set it, then ReloadData binds both views. Confirming the popup or deleting a row edits the list,
 * rebinds both views and raises ChangeListEvent for subscribers.
 */
using System;
using System.Data;
using System.Configuration;
using System.Web;
using System.Web.Profile;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public class SimplePrincipalUsersSelector : System.Web.UI.UserControl
{
    protected LinkButton lbtnSelect;
    protected Repeater usersView;
    protected Label lblPopUpTitle;
    protected LinkButton lbtnClose;
    protected GridView selectedUsersView;
    protected Button btnPanelOk;
    protected Button btnPanelCancel;
    protected Panel pnlUsersList;
    protected AjaxControlToolkit.ModalPopupExtender ModalPopupExtender;
    protected UpdatePanel UP;

    #region Private Methods

    private void prepareSelectedList()
    {
        selectedUsersView.DataSource = allUsersWCheckBox();
        selectedUsersView.DataBind();
    }

    /// <summary>
    /// Builds the popup's source with one row per user from the database. Checked is true when that
    /// Id is already in UsersList, found through the Id primary key set by the UsersList setter.
    /// With no UsersList, the result keeps its columns but has no rows.
    /// </summary>
    private DataTable allUsersWCheckBox()
    {
        DataTable allUsers = SqlDBManager.GetUsers(Configuration.CurrentConnectionString);
        DataTable dt = new DataTable("selecting");

        dt.Columns.Add("Checked", typeof(System.Boolean));
        dt.Columns.Add("Id", typeof(System.Int32));
        dt.Columns.Add("Name", typeof(System.String));
        dt.Columns.Add("FullName", typeof(System.String));
        dt.Columns.Add("Email", typeof(System.String));

        if (UsersList != null)
        {
            foreach (DataRow dr in allUsers.Rows)
            {
                bool isIn = UsersList.Rows.Contains(dr["Id"]);
                dt.Rows.Add(isIn, dr["Id"], dr["Name"], dr["FullName"], dr["Email"]);
            }
        }
        return dt;
    }

    #endregion
    
    #region Properties

    /// <summary>
    /// Defaults to 0 until set. It is kept in view state, so a value assigned before the first load
    /// is still there when Page_Load reads it.
    /// </summary>
    public int PrincipalId
    {
        get
        {
            if (ViewState["principalId"] != null)
                return (int)ViewState["principalId"];
            return 0;
        }
        set
        {
            ViewState["principalId"] = value;
        }
    }
    
    public bool Enabled
    {
        get
        {
            return lbtnSelect.Enabled;
        }
        set
        {
            lbtnSelect.Enabled = value;
        }
    }

    /// <summary>
    /// The setter needs a non-null table with an Id column and makes Id its primary key.
    /// Rows.Contains and Rows.Find in the handlers depend on that key and throw without it.
    /// </summary>
    public DataTable UsersList
    {
        get
        {
            if (ViewState["UsersList"] != null)
                return (DataTable)ViewState["UsersList"];
            return null;
        }
        set
        {
            value.PrimaryKey = new DataColumn[] { value.Columns["Id"] };
            ViewState["UsersList"] = value;
        }
    }
    
    #endregion

    #region Event Handlers

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!Page.IsPostBack)
        {
            // Loads from the database only when no list was set before loading, so a list supplied
            // by the caller is kept.
            if (UsersList == null)
                UsersList = SqlDBManager.GetUsersInGroup(Configuration.CurrentConnectionString, this.PrincipalId);

            ReloadData();
        }
    }

    public void ReloadData()
    {
        usersView.DataSource = UsersList;
        usersView.DataBind();

        prepareSelectedList();
    }

    protected void usersView_Sorting(object sender, GridViewSortEventArgs e)
    {
        if (UsersList != null)
        {
            UsersList.DefaultView.Sort = e.SortExpression + " " + getSortDirection(e.SortExpression);
            usersView.DataSource = UsersList;
            usersView.DataBind();
        }
    }

    /// <summary>
    /// Toggles only when the same column is sorted twice in a row. Name gives ASC, Name again gives
    /// DESC, Name a third time gives ASC, and then Email starts again at ASC. Both values are saved
    /// in view state for the next postback.
    /// </summary>
    private string getSortDirection(string column)
    {
        string sortDir = "ASC";

        string lastSortExpression = ViewState["SortExpression"] as string;
        if (lastSortExpression != null)
        {
            if (lastSortExpression == column)
            {
                string lastDirection = ViewState["SortDirection"] as string;
                if ((lastDirection != null) && (lastDirection == "ASC"))
                {
                    sortDir = "DESC";
                }
            }
        }
        
        ViewState["SortDirection"] = sortDir;
        ViewState["SortExpression"] = column;

        return sortDir;
    }

    protected void btnDelete_Click(object sender, EventArgs e)
    {
        // CommandArgument carries the user Id, and Find by primary key locates the row to drop.
        int id = int.Parse(((LinkButton)sender).CommandArgument);
        UsersList.Rows.Remove(UsersList.Rows.Find(id));

        usersView.DataSource = UsersList;
        usersView.DataBind();

        prepareSelectedList();

        if (changeListHandlers != null)
            changeListHandlers();
    }

    public delegate void ChangeListHandler();
    private ChangeListHandler changeListHandlers;

    public event ChangeListHandler ChangeListEvent
    {
        add
        {
            changeListHandlers += value;
        }
        remove
        {
            changeListHandlers -= value;
        }
    }

    protected void btnPanelOk_Click(object sender, EventArgs e)
    {
        bool callEvent = false;
        // GridView.Rows holds only the rows of the page now shown, so checks are applied for that
        // page alone.
        foreach (GridViewRow row in selectedUsersView.Rows)
        {
            int id = SqlDBManager.ColumnToInt(selectedUsersView.DataKeys[row.RowIndex].Values["Id"]);
            CheckBox chb = (CheckBox)row.FindControl("chkSelected");
            if (chb.Checked)
            {
                if (!UsersList.Rows.Contains(id))
                {
                    DataTable userInfo = SqlDBManager.GetUsers(Configuration.CurrentConnectionString, id);
                    // New rows are added by position, so UsersList columns must be in the order
                    // Id, Name, FullName, Email. The details come from a lookup that must return
                    // at least one row for the Id.
                    UsersList.Rows.Add(selectedUsersView.DataKeys[row.RowIndex].Values["Id"],
                        userInfo.Rows[0]["Name"],
                        userInfo.Rows[0]["FullName"],
                        userInfo.Rows[0]["Email"]);
                    callEvent = true;
                }
            }
            else
            {
                if (UsersList.Rows.Contains(id))
                {
                    UsersList.Rows.Remove(UsersList.Rows.Find(id));
                    callEvent = true;
                }
            }
        }

        usersView.DataSource = UsersList;
        usersView.DataBind();

        prepareSelectedList();

        // Subscribers hear only of real changes, so confirming with nothing altered raises
        // nothing.
        if ((callEvent) && (changeListHandlers != null))
            changeListHandlers();
    }
    
    protected void btnPanelCancel_Click(object sender, EventArgs e)
    {
        // Rebinding from UsersList throws away checkbox changes that were not confirmed.
        prepareSelectedList();
    }


    #endregion

    protected void selectedUsersView_PageIndexChanging(object sender, GridViewPageEventArgs e)
    {
        selectedUsersView.DataSource = allUsersWCheckBox();
        selectedUsersView.PageIndex = e.NewPageIndex;
        selectedUsersView.DataBind();

        // A paging postback would otherwise leave the modal closed, so Show reopens it on the new
        // page.
        ModalPopupExtender.Show();
    }

    protected DefaultProfile Profile
    {
        // Casts the context profile to the generated profile type.
        get { return (DefaultProfile)this.Context.Profile; }
    }
    /// <summary>
    /// Gets an ASP.NET 2.0 ApplicationInstance from the Context.
    /// </summary>
    /// <value>An ASP.NET 2.0 ApplicationInstance</value>
    protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)this.Context.ApplicationInstance; }
    }

}
