/*
 * Edits a group principal. Each request reads the group id and role type from the query string and
 * sends non-admins to an access-denied page. On first load, loadData fills the name fields and
 * passes the id to the Groups, Roles and Users child controls. Save adds or updates the group,
 * then writes its group list, its changed permissions and its member users from those controls'
 * state, and redirects to the group list. An id of 0 stands for a new group: loadData fills
 * nothing and Save calls AddGroup.
 */
using System;
using System.Data;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

public partial class GroupPrincipal : BasePage, IMonitoringPage
{
	/// <summary>
	/// Stays 0 when the request has no Id value, which both loadData and Save treat as a new group.
	/// </summary>
	private int id;
	private int roleType;

	public void RefreshData()
	{
	}

	public FCConstants.PageType PageType
	{
		get
		{
			return FCConstants.PageType.User;
		}
	}
	public bool IsSortable
	{
		get
		{
			return false;
		}
	}
	protected void Page_Load(object sender, EventArgs e)
	{
		if (Request["Id"] != null)
		{
			id = int.Parse(Request["Id"].ToString());
		}
		if (Request["rt"] != null)
		{
			roleType = int.Parse(Request["rt"].ToString());
		}

		if (!Page.IsPostBack)
		{
			Configuration.CurrentMenuItem = "PermissionsItem";
		}

		// Check for Admin Permissions on every request, postbacks included, so neither loadData
		// nor a save runs for a user who is not an admin (Server.Transfer ends the request).
		if (!SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId))
		{
			Server.Transfer("AccessDenied.aspx");
		}

		if (!Page.IsPostBack)
		{
			loadData();
		}
	}

	protected void Groups_GroupsListChange(object sender, int[] newGorupIds)
	{
		Roles.ChangePrincipalGroups(newGorupIds);
	}

	private void loadData()
	{
		if (id != 0)
		{
			// Local variables
			DataTable dtGroup;

			// Load the group data
			dtGroup = SqlDBManager.GetGroup(id, Configuration.CurrentConnectionString);

			// Server.Transfer ends the request, so the Rows[0] reads below are only reached when
			// the group exists.
			if (dtGroup.Rows.Count == 0)
			{
				Server.Transfer("GroupsPrincipal.aspx");
			}

			txtUserName.Text = dtGroup.Rows[0]["Name"].ToString();
			lblTitle.Text = HttpUtility.HtmlEncode(string.Format(ResourceHelper.LoadResString("MSG_GROUP_LABEL"), txtUserName.Text));

			if (dtGroup.Rows[0]["FullName"] != null)
			{
				txtFullName.Text = dtGroup.Rows[0]["FullName"].ToString();
			}

			Groups.PrincipalId = id;

			Roles.PrincipalId = id;
			Roles.SelectedRoleType = roleType;

			Users.PrincipalId = id;

			// Reload resource strings
			userNameValidator.ErrorMessage = ResourceHelper.LoadResString("USER_DETAILS_GROUP_NAME_REQUIRED");
			uniqueNameValidator.ErrorMessage = ResourceHelper.LoadResString("USER_DETAILS_GROUP_NAME_NOT_UNIQUE");
		}
	}

	protected void Save(object sender, System.EventArgs e)
	{
		// A failed name check leaves the database untouched.
		if (!uniqueNameValidator.IsValid || !userNameValidator.IsValid)
		{
			return;
		}

		// Every later write uses this id: the value returned by AddGroup for a new group, or the
		// existing id.
		int groupId = 0;

		// Add or update the user
		if (id == 0)
		{
			groupId = SqlDBManager.AddGroup(Configuration.CurrentConnectionString, txtUserName.Text, txtFullName.Text);
		}
		else
		{
			SqlDBManager.UpdateGroup(Configuration.CurrentConnectionString, txtUserName.Text, txtFullName.Text, id);
			groupId = id;
		}

		ListItemCollection listGroups = new ListItemCollection();
		foreach (DataRow group in Groups.GroupsList.Rows)
		{
			listGroups.Add(new ListItem("", group["Id"].ToString()));
		}
		SqlDBManager.UpdateGroupsForUser(Configuration.CurrentConnectionString, 0, groupId, listGroups);

		DataTable dtRoles = SqlDBManager.GetAllRoles(Configuration.CurrentConnectionString);
		// Rows.Find looks rows up by primary key, so the key must be set on Id before the next
		// line runs.
		dtRoles.PrimaryKey = new DataColumn[] { dtRoles.Columns["Id"] };
		// The role with Id 11 is taken out of the loop, so this page never adds or removes it.
		dtRoles.Rows.Remove(dtRoles.Rows.Find((int)FCRoleId.Admin));

		Roles.StoreUIChanges();

		for (int rowIndex = 0; rowIndex < dtRoles.Rows.Count; rowIndex++)
		{
			int currRoleType = Convert.ToInt32(dtRoles.Rows[rowIndex]["Type"]);
			int currRoleId = Convert.ToInt32(dtRoles.Rows[rowIndex]["Id"]);

			// Roles with no entry in TabItems get no permission writes.
			if (Roles.TabItems.ContainsKey(currRoleId))
			{
				TVStoredNode[] tvStoredNodes = Roles.TabItems[currRoleId];

				for (int tviIndex = 0; tviIndex < tvStoredNodes.Length; tviIndex++)
				{
					TVStoredNode tviStoredNode = tvStoredNodes[tviIndex];

					// CSW permissions are project independent
					if (currRoleType == (int)FCRoleType.CSW || currRoleType == (int)FCRoleType.DefectTracking || currRoleType == (int)FCRoleType.Chart)
					{
						// Project-independent roles are stored with -1 as both project and tab
						// type. The continue skips the rest for this node. A node whose checkbox
						// is disabled falls through instead, fails the Filter test and reaches the
						// batch-type branch.
						if (tviStoredNode.IsCheckBoxEnabled)
						{
							// Each branch writes only when the checked state differs from the
							// stored own permission, so unchanged nodes cause no database call.
							if (tviStoredNode.IsChecked != SqlDBManager.HasPrincipalOwnPermission(Configuration.CurrentConnectionString, -1, groupId, currRoleType, -1))
							{
								if (tviStoredNode.IsChecked)
								{
									SqlDBManager.AddUserPermission(Configuration.CurrentConnectionString, -1, groupId, currRoleType, -1);
								}
								else
								{
									SqlDBManager.DeleteUserPermission(Configuration.CurrentConnectionString, -1, groupId, currRoleType, -1);
								}
							}
							continue;
						}
					}

					// For filter roles, the node's own Id goes in the project position and the tab
					// type is -1.
					if (currRoleType == (int)FCRoleType.Filter && tviStoredNode.IsCheckBoxEnabled)
					{
						if (tviStoredNode.IsChecked != SqlDBManager.HasPrincipalOwnPermission(Configuration.CurrentConnectionString, tviStoredNode.Id, groupId, currRoleType, -1))
						{
							if (tviStoredNode.IsChecked)
							{
								SqlDBManager.AddUserPermission(Configuration.CurrentConnectionString, tviStoredNode.Id, groupId, currRoleType, -1);
							}
							else
							{
								SqlDBManager.DeleteUserPermission(Configuration.CurrentConnectionString, tviStoredNode.Id, groupId, currRoleType, -1);
							}
						}
					}
					else
					{
						// For the remaining roles the node is a project, and each enabled child
						// gives one permission keyed by project id and child id.
						TVStoredNode[] tabTypes = tviStoredNode.BatchTypes;
						for (int btIndex = 0; btIndex < tabTypes.Length; btIndex++)
						{
							TVStoredNode tabTypeNode = tabTypes[btIndex];
							int projectId = tviStoredNode.Id;

							if (tabTypeNode.IsCheckBoxEnabled && tabTypeNode.IsChecked != SqlDBManager.HasPrincipalOwnPermission(Configuration.CurrentConnectionString, projectId, groupId, currRoleType, tabTypeNode.Id))
							{
								if (tabTypeNode.IsChecked)
								{
									SqlDBManager.AddUserPermission(Configuration.CurrentConnectionString, projectId, groupId, currRoleType, tabTypeNode.Id);
								}
								else
								{
									SqlDBManager.DeleteUserPermission(Configuration.CurrentConnectionString, projectId, groupId, currRoleType, tabTypeNode.Id);
								}
							}
						}
					}
				}
			}
		}

		// Update users in the group
		ListItemCollection users = new ListItemCollection();
		// The ids shown in the Users control are passed as the group's full member list.
		foreach (DataRow user in Users.UsersList.Rows)
		{
			users.Add(new ListItem("", user["Id"].ToString()));
		}
		SqlDBManager.UpdateUsersInGroup(Configuration.CurrentConnectionString, groupId, users);

		Response.Redirect("GroupsPrincipal.aspx");
	}

	protected void Cancel(object sender, System.EventArgs e)
	{
		Response.Redirect("GroupsPrincipal.aspx");
	}

	protected void UniqueNameValidate(object source, ServerValidateEventArgs args)
	{
		// The name is trimmed before the lookup, so surrounding spaces are ignored.
		string groupName = args.Value.Trim();

		// Get the id of the group with the specified user name (-1 if no such group was found). If a group
		// with the specified name is found then it must be the same as the currently modified one for the
		// new name to be valid
		int dbId = SqlDBManager.GetGroup(Configuration.CurrentConnectionString, groupName, 0);
		// Example: while editing group 5, a name held by group 5 is valid, and a name held by
		// group 7 is not. For a new group id is 0, so any existing match fails.
		args.IsValid = (dbId == -1) || (id == dbId);
	}
}
