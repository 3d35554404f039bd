/*
 * A user control that edits the member list of one principal. Current members are held as a
 * DataTable in ViewState and shown in usersView, while a modal popup lists all users with a
 * checkbox each in selectedUsersView. Checkbox states are saved into a ViewState dictionary
 * whenever the popup grid changes page, so choices survive paging. Pressing OK applies those
 * choices to the member list, adding or removing rows. PrincipalId must be set before the first
 * Page_Load reads it.
 */
using System;
using System.Data;
using System.Configuration;
using System.Collections.Generic;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public class PrincipalUsersSelector : System.Web.UI.UserControl
{
	protected ASP.roundedheader_ascx roundedHeader;
	protected Label Label4;
	protected LinkButton lbtnSelect;
	protected Panel Panel2;
	protected GridView usersView;
	protected Panel Panel1;
	protected Label lblPopUpTitle;
	protected LinkButton lbtnClose;
	protected TextBox txtFind;
	protected Button btnFind;
	protected GridView selectedUsersView;
	protected Button btnPanelOk;
	protected Button btnPanelCancel;
	protected Panel pnlUsersList;
	protected AjaxControlToolkit.ModalPopupExtender ModalPopupExtender;
	protected UpdatePanel UP;

	protected System.Web.Profile.DefaultProfile Profile
	{
		get { return (System.Web.Profile.DefaultProfile)Context.Profile; }	
	}

	protected ASP.global_asax ApplicationInstance
	{
		get { return (ASP.global_asax)Context.ApplicationInstance; }
	}

	/// <summary>
	/// Kept in ViewState so it survives postbacks; reads as 0 when never set.
	/// </summary>
	public int PrincipalId
	{
		get
		{
			if (ViewState["principalId"] != null)
			{
				return (int)ViewState["principalId"];
			}
			return 0;
		}
		set { ViewState["principalId"] = value; }
	}
	public DataTable UsersList
	{
		get
		{
			if (ViewState["UsersList"] != null)
			{
				return (DataTable)ViewState["UsersList"];
			}
			return null;
		}
		set
		{
			// A primary key on Id lets Rows.Find and Rows.Contains look members up by user id. A
			// null value throws here, and the table needs an Id column.
			value.PrimaryKey = new DataColumn[] { value.Columns["Id"] };
			ViewState["UsersList"] = value;
		}
	}

	/// <summary>
	/// Maps user id to the last checkbox state read from the popup. It is created on first read and
	/// kept in ViewState under "selL".
	/// </summary>
	public Dictionary<int, bool> paddingUsers
	{
		get
		{
			if(ViewState["selL"]==null)
			{
				ViewState["selL"] = new Dictionary<int, bool>();
			}
			return (Dictionary<int, bool>) ViewState["selL"];
		}
   }
	#region Event`s

	protected void Page_Load(object sender, EventArgs e)
	{
		
		if (!this.Page.IsPostBack)
		{

			// Fetched only on the first request; postbacks reuse the ViewState copy.
			UsersList = SqlDBManager.GetUsersInGroup(Configuration.CurrentConnectionString, PrincipalId);
			loadData();
		}
	}

	protected void usersView_Sorting(object sender, GridViewSortEventArgs e)
	{
		if (UsersList != null)
		{
			// Clicking the Name header twice sorts by "Name ASC", then by "Name DESC".
			UsersList.DefaultView.Sort = e.SortExpression + " " + getSortDirection(e.SortExpression);
			usersView.DataSource = UsersList;
			usersView.DataBind();
		}
	}

	protected void btnDelete_Click(object sender, EventArgs e)
	{
		int userId = int.Parse(((LinkButton)sender).CommandArgument);
		UsersList.Rows.Remove(UsersList.Rows.Find(userId));
		usersView.DataSource = UsersList;
		usersView.DataBind();
		//in order to update Selected users list
		prepareSelectedList();
	}
	/// <summary>
	/// Prepare selected users list
	/// </summary>
	private void prepareSelectedList()
	{
		selectedUsersView.DataSource = allUsersWCheckBox(false);
		selectedUsersView.DataBind();
	}
	/// <summary>
	/// With usePagingStore false, the stored choices are cleared, so each checkbox shows actual
	/// membership. With true, a stored state overrides membership: member 7 stored as false shows
	/// unchecked.
	/// </summary>
	private DataTable allUsersWCheckBox(bool usePagingStore)
	{
		if(!usePagingStore)
		{
			paddingUsers.Clear();
		}
		DataTable allUsers = SqlDBManager.GetUsers(Configuration.CurrentConnectionString);
		DataTable dstTable = new DataTable("selecting");
		dstTable.Columns.Add("Checked", typeof(bool));
		dstTable.Columns.Add("Id", typeof(int));
		dstTable.Columns.Add("Name", typeof(String));
		dstTable.Columns.Add("FullName", typeof(String));
		dstTable.PrimaryKey = new DataColumn[] { dstTable.Columns["Id"] };
		foreach (DataRow userRec in allUsers.Rows)
		{
			// Case-insensitive substring match on Name or FullName. Text of only spaces trims to
			// empty, which every name contains, so all users match.
			if (String.IsNullOrEmpty(txtFind.Text) || 
				userRec["Name"].ToString().ToUpper().Contains(txtFind.Text.Trim().ToUpper())|| userRec["FullName"].ToString().ToUpper().Contains(txtFind.Text.Trim().ToUpper()))
			{
				bool cst = UsersList.Rows.Contains(userRec["Id"]);
				if (usePagingStore && paddingUsers.ContainsKey(Convert.ToInt32(userRec["Id"])))
				{
					cst = paddingUsers[Convert.ToInt32(userRec["Id"])];
				}
				dstTable.Rows.Add(new object[] { cst, userRec["Id"], 
												userRec["Name"],
												userRec["FullName"]});

			}
		}
		dstTable.DefaultView.Sort = "Name";
		dstTable = dstTable.DefaultView.ToTable();
		// The sorted copy from ToTable gets its Id key set again.
		dstTable.PrimaryKey = new DataColumn[] { dstTable.Columns["Id"] };
		return dstTable;
	}
	protected void btnPanelOk_Click(object sender, EventArgs e)
	{
		// Records the visible page first, so its checkboxes count. Users never shown in the popup
		// have no entry and keep their membership.
		storePadingWork();
		foreach (KeyValuePair<int, bool> item in paddingUsers)
		{
			int userId = item.Key;
			bool selected = item.Value;
			if (selected)
			{
				if (!UsersList.Rows.Contains(userId))
				{
					// Values are added by position, so UsersList columns must run Id, Name,
					// FullName.
					UsersList.Rows.Add(userId,
						SqlDBManager.GetUserName(userId, Configuration.CurrentConnectionString),
						SqlDBManager.GetFullUserName(userId, Configuration.CurrentConnectionString));
				}
			}
			else
			{
				if (UsersList.Rows.Contains(userId))
				{
					UsersList.Rows.Remove(UsersList.Rows.Find(userId));
				}
			}

		}
		usersView.DataSource = UsersList;
		usersView.DataBind();
		// Rebuilding clears the stored choices, so the next opening starts from the updated
		// membership.
		prepareSelectedList();
	}

	protected void btnPanelCancel_Click(object sender, EventArgs e)
	{
		// Unapplied choices are discarded by rebuilding the popup from membership.
		prepareSelectedList();
	}

	protected void usersView_PageIndexChanging(object sender, GridViewPageEventArgs e)
	{
		if (UsersList != null)
		{
			usersView.DataSource = UsersList;
			usersView.PageIndex = e.NewPageIndex;
			usersView.DataBind();
		}
	}

	#endregion

	#region Utility
	private void loadData()
	{
		usersView.DataSource = UsersList;
		usersView.DataBind();
		//in order to update Selected users list
		prepareSelectedList();
	}
	/// <summary>
	/// Returns DESC only when the same column is sorted again after ASC; a new column or a previous
	/// DESC gives ASC.
	/// </summary>
	private string getSortDirection(string column)
	{
		// By default, set the sort direction to ascending.
		String sortDirection = "ASC";

		// Retrieve the last column that was sorted.
		String sortExpression = ViewState["SortExpression"] as string;

		if (sortExpression != null)
		{
			// Check if the same column is being sorted.
			// Otherwise, the default value can be returned.
			if (sortExpression == column)
			{
				String lastDirection = ViewState["SortDirection"] as string;
				if ((lastDirection != null) && (lastDirection == "ASC"))
				{
					sortDirection = "DESC";
				}
			}
		}

		// Save new values in ViewState.
		ViewState["SortDirection"] = sortDirection;
		ViewState["SortExpression"] = column;

		return sortDirection;
	}
	/// <summary>
	///Store current enabled state of padding users
	/// </summary>
	private void storePadingWork()
	{
		foreach (GridViewRow row in selectedUsersView.Rows)
		{
			bool selected = ((CheckBox)row.FindControl("chkSelected")).Checked;
			// The Id comes from DataKeys, so selectedUsersView must list Id among its
			// DataKeyNames.
			int userId = SqlDBManager.ColumnToInt(selectedUsersView.DataKeys[row.RowIndex].Values["Id"]);
			if (paddingUsers.ContainsKey(userId))
			{
				paddingUsers[userId] = selected;
			}else
			paddingUsers.Add(userId, selected);
		}
	}
	#endregion

	protected void selectedUsersView_PageIndexChanging(object sender, GridViewPageEventArgs e)
	{
		storePadingWork();
		// Rebinds with the stored states overlaid. Show reopens the popup, which the postback
		// would otherwise close.
		selectedUsersView.DataSource = allUsersWCheckBox(true);
		selectedUsersView.PageIndex = e.NewPageIndex;
		selectedUsersView.DataBind();
		ModalPopupExtender.Show();
	}

	protected void btnFind_Click(object sender, EventArgs e)
	{
		// A new search clears the stored choices, so checks not yet applied with OK are lost.
		selectedUsersView.DataSource = allUsersWCheckBox(false);
		selectedUsersView.DataBind();
		ModalPopupExtender.Show();
	}
}
