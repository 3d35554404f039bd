/*
 * Builds an editable set of permissions for one principal, grouped into role tabs, and shows the
 * chosen tab as a checkbox tree in tvProjects. On the first request, loadData calls loadRoleTabs
 * to list the tabs and pick the selected one. It then queries permissions per role into TabItems
 * and renders that tab. TabItems, the selected role and the filter live in ViewState. Before the
 * tree is redrawn for another tab or a new group list, StoreUIChanges must copy the tree's
 * checkbox and expand state back into TabItems. The edited nodes are exposed through the public
 * TabItems dictionary.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Configuration;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Xml.Linq;

/// <summary>
/// this usercontrol is designed for reseting the edit selected data and don't catch the save click events
/// it's ohly reset the edit data and return the values to the parent control   
/// </summary>
public partial class PrincipalRolesSelector : System.Web.UI.UserControl
{

    /// <summary>
    /// ViewState keys, so the tab data and the current selection survive postbacks.
    /// </summary>
    private const string TabItemsViewStateParam = "TabItems";
    private const string SelectedRoleIdViewStateParam = "SelectedRoleId";
    private const string SelectedRoleTypeViewStateParam = "SelectedRoleType";


    /// <summary>
    /// Project filter kept as a string; "-1" means no filter and is also the default written on
    /// first read. It is compared against project ids converted with ToString.
    /// </summary>
    private string FilterCurrentProjectId
    {
        get
        {
            if (ViewState["FilterCurrentProjectId"] == null)
            {
                ViewState["FilterCurrentProjectId"] = "-1";
            }
            return ViewState["FilterCurrentProjectId"].ToString();
        }
        set
        {
            ViewState["FilterCurrentProjectId"] = value;
        }
    }

    /// <summary>
    /// Principal whose permissions are loaded; reads as 0 until set, and the first read stores that
    /// 0 in ViewState.
    /// </summary>
    public int PrincipalId
    {
        get
        {
            if(ViewState["principalId"] == null)
            {
                ViewState["principalId"] = 0;
            }
            return (int) ViewState["principalId"];
        }
        set
        {
            ViewState["principalId"] = value;
        }
    }

    /// <summary>
    /// Maps a role Id (not its Type) to the top-level nodes of that tab; BackOffice-style tabs hold
    /// project nodes whose BatchTypes are the children. Because it is kept in ViewState, the
    /// dictionary and its nodes must survive ViewState serialization. The getter hands out the
    /// stored instance, so Clear, Add and node edits change the persisted data directly.
    /// </summary>
    public Dictionary<int, TVStoredNode[]> TabItems {
        get
        {
            if (ViewState[TabItemsViewStateParam] == null)
            {
                ViewState[TabItemsViewStateParam] = new Dictionary<int, TVStoredNode[]>();
            }
            return (Dictionary<int, TVStoredNode[]>)ViewState[TabItemsViewStateParam];
        }
        set
        {
            ViewState[TabItemsViewStateParam] = value;
        }
    }

    /// <summary>
    /// Role type to open first; only used by loadRoleTabs when no role Id has been chosen yet, and
    /// 0 means none requested.
    /// </summary>
    public int SelectedRoleType
    {
        get
        {
            if (ViewState[SelectedRoleTypeViewStateParam] != null)
            {
                return Convert.ToInt32(ViewState[SelectedRoleTypeViewStateParam]);
            }
            return 0;
        }
        set
        {
            ViewState[SelectedRoleTypeViewStateParam] = value;
        }
    }

    /// <summary>
    /// Role Id of the tab currently drawn in tvProjects; 0 means none chosen yet, which
    /// loadRoleTabs replaces and which also tells callers there is nothing in the tree to store.
    /// </summary>
    private int selectedRoleId
    {
        get
        {
            if (ViewState[SelectedRoleIdViewStateParam] != null)
            {
                return Convert.ToInt32(ViewState[SelectedRoleIdViewStateParam]);
            }
            return 0;
        }
        set
        {
            ViewState[SelectedRoleIdViewStateParam] = value;
        }
    }

    /// <summary>
    /// Reloads the permission data for new group ids.
    /// </summary>
    /// <param name="newGorupIds">The new gorup ids.</param>
    public void ChangePrincipalGroups(int[] newGorupIds)
    {
        // Keeps the user's own entries and replaces only group-inherited entries; loadData must
        // already have filled TabItems.
        reloadDataForNewGroups(newGorupIds);
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        // Only the first request loads from the database; on postbacks TabItems comes back from
        // ViewState, and reloading would overwrite edits already stored there.
        if (!Page.IsPostBack)
        {
            loadData();
        }
    }
    protected void ChangeCurrentProject(object sender, string newProjectId)
    {
        // Resetting selectedRoleId to 0 lets loadRoleTabs pick a tab that still exists under the
        // new filter; loadData rebuilds everything from the database, so edits made before the
        // switch are discarded.
        FilterCurrentProjectId = newProjectId;
        selectedRoleId = 0;
        loadData();
    }

    private void loadData()
    {
        // Clearing first leaves TabItems.Count at 0, so loadRoleTabs keeps every role instead of
        // dropping roles that have no tab data yet.
        TabItems.Clear();

        // Also sets selectedRoleId and binds roleList before the tabs are filled.
        DataTable roles = loadRoleTabs();

        for (int i = 0; i < roles.Rows.Count; i++)
        {

            int type = Convert.ToInt32(roles.Rows[i]["Type"]);
            int key = Convert.ToInt32(roles.Rows[i]["Id"]);
            // The project list is re-read for every role, then narrowed by the current project
            // filter.
            DataTable projects = Utility.MarkTestProjectInTable(SqlDBManager.GetProjects(Configuration.CurrentConnectionString));
            projects = aplayProjectFilterToProjectTable(projects);

            // Three node shapes: project-less roles get flat "all projects" rows, Validator gets
            // one row per project-level permission, and every other type gets project nodes with
            // batch type children.
            switch (type)
            {
                case (int)RoleNames.Administrative:
                case (int)RoleNames.Security:
                case (int)RoleNames.GlobalSetup:
                    DataTable permission = SqlDBManager.GetPrincipalAllPermission(Configuration.CurrentConnectionString, PrincipalId, null, type);                    
                    List<TVStoredNode> nodesForRoleWithoutProject = new List<TVStoredNode>();
                    foreach (DataRow p in permission.Rows)
                    {
                        bool allowed = Convert.ToBoolean(p["IsAllowed"]);
                        bool fromGroup = Convert.ToBoolean(p["IsFromGroup"]);
                        // Inherited rows keep Id 0, a disabled and unchecked checkbox, and only
                        // show the group name, so their IsAllowed value is not shown. Direct rows
                        // get Id -1 and carry IsAllowed as the check state.
                        TVStoredNode nodeAdm = new TVStoredNode(0, false, false, ResourceHelper.LoadResString("MSG_ALL_PROJECTS"), "");
                        if (fromGroup)
                        {
                            string groupName = (string)p["GroupName"];
                            nodeAdm.Decrciption = string.Format(ResourceHelper.LoadResString("MSG_INHERIT_FROM_GROUP"), groupName, "");
                        }
                        else
                        {
                            nodeAdm.Id = int.Parse("-1");
                            // Disabling this checkbox keeps the current user from changing the
                            // Administrative permission on their own principal.
                            if (type == (int)RoleNames.Administrative && Configuration.CurrentUserId == PrincipalId)
                            {
                                nodeAdm.IsCheckBoxEnabled = false;
                            }
                            else
                            {
                                nodeAdm.IsCheckBoxEnabled = true;
                            }
                            nodeAdm.IsChecked = allowed;
                        }
                        nodesForRoleWithoutProject.Add(nodeAdm);
                    }
                    TabItems.Add(key, nodesForRoleWithoutProject.ToArray());
                    
                    break;
                case (int)RoleNames.Validator:
                    List<TVStoredNode> nodesForRole = new List<TVStoredNode>();
                    foreach (DataRow project in projects.Rows)
                    {
                        DataTable fofficeUsersnode = SqlDBManager.GetPrincipalAllPermission(Configuration.CurrentConnectionString, PrincipalId, Convert.ToInt32(project["Id"]), type);                        
                        foreach (DataRow p in fofficeUsersnode.Rows)
                        {
                            // Only rows with BatchTypeId 0 become nodes; each node takes the
                            // project's Id and Name.
                            if (Convert.ToInt32(p["BatchTypeId"]) == 0)
                            {
                                TVStoredNode nodeValidator = new TVStoredNode(Convert.ToInt32(project["Id"]), false, false, project["Name"].ToString(), "");
                                bool allowed = Convert.ToBoolean(p["IsAllowed"]);
                                bool fromGroup = Convert.ToBoolean(p["IsFromGroup"]);
                                if (fromGroup)
                                {
                                    string groupName = (string)p["GroupName"];
                                    nodeValidator.Decrciption = string.Format(ResourceHelper.LoadResString("MSG_INHERIT_FROM_GROUP"), groupName, "");
                                }
                                else
                                {
                                    nodeValidator.IsCheckBoxEnabled = true;
                                    nodeValidator.IsChecked = allowed;
                                }
                                nodesForRole.Add(nodeValidator);
                            }
                        }
                    }
                    TabItems.Add(key, nodesForRole.ToArray());
                    break;
                case (int)RoleNames.BackOffice:
                default:
                    List<TVStoredNode> nodesForRoleBackOffise = new List<TVStoredNode>();
                    foreach (DataRow project in projects.Rows)
                    {

                        // A role with a null ProjectId covers every filtered project; otherwise
                        // only the project whose Id equals the role's ProjectId is loaded.
                        if (roles.Rows[i]["ProjectId"] == DBNull.Value || Convert.ToInt32(project["Id"]) == Convert.ToInt32(roles.Rows[i]["ProjectId"]))
                        {
                            DataTable batchTypeses = SqlDBManager.GetPrincipalAllPermission(Configuration.CurrentConnectionString, PrincipalId, Convert.ToInt32(project["Id"]), type);                            
                            // Sorting through DefaultView and copying back with ToTable puts the
                            // batch type children in BatchTypeName order.
                            batchTypeses.DefaultView.Sort = "BatchTypeName";
                            batchTypeses = batchTypeses.DefaultView.ToTable();
                            TVStoredNode nodeBackOffise = new TVStoredNode(Convert.ToInt32(project["Id"]), false, false, project["Name"].ToString(), "");
                            List<TVStoredNode> batcTypes = new List<TVStoredNode>();
                            foreach (DataRow batchTypese in batchTypeses.Rows)
                            {
                                TVStoredNode nodeBatchTypes = new TVStoredNode(Convert.ToInt32(batchTypese["BatchTypeId"]), false, false, ResourceHelper.LoadBatchTypeName(batchTypese["BatchTypeName"].ToString(), true), "");
                                bool allowed = Convert.ToBoolean(batchTypese["IsAllowed"]);
                                bool fromGroup = Convert.ToBoolean(batchTypese["IsFromGroup"]);
                                if (fromGroup)
                                {
                                    string groupName = (string)batchTypese["GroupName"];
                                    // Inherited children show the group name and the batch type
                                    // description and stay disabled; direct ones show the
                                    // description with an enabled checkbox set from IsAllowed.
                                    nodeBatchTypes.Decrciption = string.Format(ResourceHelper.LoadResString("MSG_INHERIT_FROM_GROUP"), groupName, batchTypese["BatchTypeDescription"]);
                                }
                                else
                                {
                                    nodeBatchTypes.Decrciption = string.Format("{0}", batchTypese["BatchTypeDescription"]);
                                    nodeBatchTypes.IsCheckBoxEnabled = true;
                                    nodeBatchTypes.IsChecked = allowed;
                                }
                                // Queried again for each batch type row; the primary key on Id is
                                // what lets isFrontOfficeBatchType use Rows.Contains.
                                DataTable FOBatchType = SqlDBManager.GetFOfficeBatchTypes(Configuration.CurrentConnectionString, Convert.ToInt32(project["Id"]));
                                FOBatchType.PrimaryKey = new DataColumn[] { FOBatchType.Columns["Id"] };
                                // BackOfficeForView falls into this default branch and keeps only
                                // batch types found in the project's GetFOfficeBatchTypes list;
                                // other types keep every child. The project node is added even
                                // when no child is left.
                                if (type != (int)RoleNames.BackOfficeForView || isFrontOfficeBatchType(nodeBatchTypes.Id, FOBatchType))
                                {
                                    batcTypes.Add(nodeBatchTypes);
                                }
                            }
                            nodeBackOffise.BatchTypes = batcTypes.ToArray();
                            nodesForRoleBackOffise.Add(nodeBackOffise);
                        }
                    }
                    TabItems.Add(key, nodesForRoleBackOffise.ToArray());
                    break;
            }
        }
        // Draws the tab that loadRoleTabs selected above.
        showCurrentTabDetails();
    }

    /// <summary>
    /// Stores the tree first, then rebuilds each tab by keeping the user's own nodes, dropping old
    /// inherited ones and appending rows inherited from newGorupIds. TabItems[key] needs an entry
    /// for each returned role. That holds after loadData because loadRoleTabs drops roles missing
    /// from a non-empty TabItems. With an empty TabItems the lookup throws KeyNotFoundException.
    /// </summary>
    private void reloadDataForNewGroups(int[] newGorupIds)
    {
        if (selectedRoleId != 0)
        {
            StoreUIChanges();
        }
        DataTable roles = loadRoleTabs();
        for (int i = 0; i < roles.Rows.Count; i++)
        {
            int type = Convert.ToInt32(roles.Rows[i]["Type"]);
            int key = Convert.ToInt32(roles.Rows[i]["Id"]);
            TVStoredNode[] oldData = TabItems[key];
            List<TVStoredNode> newNodes = new List<TVStoredNode>();
            switch (type)
            {
                case (int)RoleNames.Administrative:
                case (int)RoleNames.Security:
                case (int)RoleNames.GlobalSetup:
                    foreach (TVStoredNode tvStoredNode in oldData)
                    {
                        // Inherited nodes are disabled and unchecked, so they drop out here. The
                        // current user's own Administrative node is disabled but survives when it
                        // is checked.
                        if (tvStoredNode.IsCheckBoxEnabled || tvStoredNode.IsChecked)
                            newNodes.Add(tvStoredNode);
                    }
                    // Only rows flagged IsFromGroup are used; direct rows are already represented
                    // by the kept nodes.
                    DataTable permission = SqlDBManager.GetPrincipalAllPermissionForGroups(Configuration.CurrentConnectionString, PrincipalId, null, type, newGorupIds);                    
                    foreach (DataRow p in permission.Rows)
                    {
                        bool fromGroup = Convert.ToBoolean(p["IsFromGroup"]);
                        if (fromGroup)
                        {
                            TVStoredNode nodeAdm = new TVStoredNode(0, false, false, ResourceHelper.LoadResString("MSG_ALL_PROJECTS"), string.Format(ResourceHelper.LoadResString("MSG_INHERIT_FROM_GROUP"), p["GroupName"],""));
                            newNodes.Add(nodeAdm);
                        }
                    }
                    break;
                case (int)RoleNames.Validator:
                    foreach (TVStoredNode oldProjectNode in oldData)
                    {
                        // Only enabled project nodes are kept and re-queried. Each new inherited
                        // row with BatchTypeId 0 becomes a node with Id 0, the old node's name,
                        // and the old description passed into the inherited-from-group text.
                        if (oldProjectNode.IsCheckBoxEnabled)
                        {
                            newNodes.Add(oldProjectNode);
                            DataTable permissionValidator = SqlDBManager.GetPrincipalAllPermissionForGroups(Configuration.CurrentConnectionString, PrincipalId, oldProjectNode.Id, type, newGorupIds);                            
                            foreach (DataRow permissionValidatorItem in permissionValidator.Rows)
                            {
                                bool fromGroup = Convert.ToBoolean(permissionValidatorItem["IsFromGroup"]);
                                if (fromGroup && Convert.ToInt32(permissionValidatorItem["BatchTypeId"]) == 0)
                                {
                                    TVStoredNode inheritedNode = new TVStoredNode(0, false, false, oldProjectNode.Name, string.Format(ResourceHelper.LoadResString("MSG_INHERIT_FROM_GROUP"), permissionValidatorItem["GroupName"], oldProjectNode.Decrciption));
                                    newNodes.Add(inheritedNode);
                                }
                            }
                        }
                    }
                    break;
                case (int)RoleNames.BackOffice:
                default:
                    // Every project node object is reused and edited in place: its children are
                    // cut to enabled ones, then group-inherited batch types are appended with Id
                    // 0.
                    foreach (TVStoredNode oldProjectNode in oldData)
                    {
                        DataTable permissionBackOffise = SqlDBManager.GetPrincipalAllPermissionForGroups(Configuration.CurrentConnectionString, PrincipalId, oldProjectNode.Id, type, newGorupIds);                        
                        List<TVStoredNode> newChildNodes = new List<TVStoredNode>();
                        foreach (TVStoredNode oldChildNode in oldProjectNode.BatchTypes)
                        {
                            if (oldChildNode.IsCheckBoxEnabled)
                            {
                                newChildNodes.Add(oldChildNode);
                            }
                        }
                        foreach (DataRow permissionBackOffiseItem in permissionBackOffise.Rows)
                        {
                            bool fromGroup = Convert.ToBoolean(permissionBackOffiseItem["IsFromGroup"]);
                            if (fromGroup)
                            {
                                TVStoredNode inheritedNode = new TVStoredNode(0, false, false, ResourceHelper.LoadBatchTypeName(permissionBackOffiseItem["BatchTypeName"].ToString(), true),
                                        string.Format(ResourceHelper.LoadResString("MSG_INHERIT_FROM_GROUP"), permissionBackOffiseItem["GroupName"], permissionBackOffiseItem["BatchTypeDescription"]));
                                newChildNodes.Add(inheritedNode);
                            }
                        }
                        oldProjectNode.BatchTypes = newChildNodes.ToArray();
                        newNodes.Add(oldProjectNode);
                    }
                    break;
            }
            TabItems[key] = newNodes.ToArray();
            // Runs once per role inside the loop, so the last call is the one that shows the fully
            // rebuilt data.
            showCurrentTabDetails();
        }
    }

    private bool isFrontOfficeBatchType(int batchTypeId, DataTable FOBatchType)
    {
        // Rows.Contains searches the primary key, so the caller must set PrimaryKey first or a
        // MissingPrimaryKeyException is thrown.
        return FOBatchType.Rows.Contains(batchTypeId);
    }


    /// <summary>
    /// Rebuilds the tree from TabItems[selectedRoleId], so selectedRoleId must be a key of
    /// TabItems. Each TreeNode's Value is the stored node's Gid string, which is how StoreUIChanges
    /// finds the stored node again. Nodes without a checkbox get an extra leading width20 span.
    /// </summary>
    private void showCurrentTabDetails()
    {
        tvProjects.Nodes.Clear();
        TVStoredNode[] tabItemToShow = TabItems[selectedRoleId];
        for (int i = 0; i < tabItemToShow.Length; i++)
        {
            TVStoredNode projectNode = tabItemToShow[i];
            TreeNode tnode;
            if (!projectNode.IsCheckBoxEnabled)
            {
                string text = string.Format("<span class='width20'></span><span class='width300'>{0}</span>&nbsp;&nbsp;{1}", projectNode.Name, projectNode.Decrciption);
                Guid val = projectNode.Gid;
                tnode = new System.Web.UI.WebControls.TreeNode(text, val.ToString());
            }
            else
            {
                string text = string.Format("<span class='width300'>{0}</span>&nbsp;&nbsp;{1}", projectNode.Name, projectNode.Decrciption);
                Guid val = projectNode.Gid;
                tnode = new System.Web.UI.WebControls.TreeNode(text, val.ToString());
            }

            // The tooltip is the node Name passed through HtmlDecode, while the visible text
            // inserts Name and description into the markup as given.
            tnode.ToolTip = Server.HtmlDecode(projectNode.Name);
            tnode.ShowCheckBox = projectNode.IsCheckBoxEnabled;
            tnode.Checked = projectNode.IsChecked;
            tvProjects.Nodes.Add(tnode);
            TVStoredNode[] batchChild = projectNode.BatchTypes;
            for (int j = 0; j < batchChild.Length; j++)
            {
                TVStoredNode batchNode = batchChild[j];
                TreeNode child;
                if (!batchNode.IsCheckBoxEnabled)
                {
                    string textChild = string.Format("<span class='width20'></span><span class='width300'>{0}</span>&nbsp;&nbsp;{1}", batchNode.Name, batchNode.Decrciption);
                    Guid val2 = batchNode.Gid;
                    child = new System.Web.UI.WebControls.TreeNode(textChild, val2.ToString());
                }
                else
                {
                    string textChild = string.Format("<span class='width300' >{0}</span>&nbsp;&nbsp;{1}", batchNode.Name, batchNode.Decrciption);
                    Guid val2 = batchNode.Gid;
                    child = new System.Web.UI.WebControls.TreeNode(textChild, val2.ToString());
                }
                child.ToolTip = Server.HtmlDecode(batchNode.Name);
                child.ShowCheckBox = batchNode.IsCheckBoxEnabled;
                child.Checked = batchNode.IsChecked;
                tnode.ChildNodes.Add(child);
            }
            // The expand state comes from Expanded, which StoreUIChanges records. With more than
            // 61 children, the child at index 60 is marked selected before expanding.
            if (projectNode.Expanded)
            {
                if (tnode.ChildNodes.Count > 61)
                {
                    tnode.ChildNodes[60].Selected = true;
                }
                tnode.Expand();
            }
        }
    }
       
    /// <summary>
    /// Gets the name of the tab classNgets the name of the tab class
    /// </summary>
    /// <param name="key">The key.</param>
    /// <returns></returns>
    public string GetTabClassName(object key)
    {
        // Returns "Active" only for the tab whose Id equals selectedRoleId; every other key gives
        // an empty string.
        int id = Convert.ToInt32(key);
        string cssClass = "";
        if (id == selectedRoleId)
        {
            cssClass = "Active";
        }
        return cssClass;
    }

    protected void lbtnRole_Click(object sender, EventArgs e)
    {
        // CommandArgument carries the role Id of the clicked tab.
        int newSelectedRole = int.Parse((sender as LinkButton).CommandArgument);
        // The tree is stored only when moving to a different tab and some tab was already shown,
        // since StoreUIChanges reads TabItems[selectedRoleId].
        if (newSelectedRole != selectedRoleId && selectedRoleId != 0)
        {
            StoreUIChanges();
        }
        selectedRoleId = newSelectedRole;
        // Rebinding roleList after changing selectedRoleId lets GetTabClassName mark the new tab
        // Active.
        loadRoleTabs();
        showCurrentTabDetails();
    }




    /// <summary>
    /// Loads every role keyed by Id, removes the row with Id 11 and applies the project filter.
    /// Once TabItems has entries, roles without tab data are also removed, so the tabs match the
    /// stored data. It then chooses a default tab and binds roleList.
    /// </summary>
    private DataTable loadRoleTabs()
    {
        DataTable roles = SqlDBManager.GetAllRoles(Configuration.CurrentConnectionString);
        roles.PrimaryKey = new DataColumn[] { roles.Columns["Id"] };
        if (roles.Rows.Contains(11))
            roles.Rows.Remove(roles.Rows.Find(11));
        roles = aplayProjectFilterToRoleTable(roles);
        if (TabItems.Count > 0)
        {
            foreach (DataRow role in roles.Rows)
            {
                int roleId = Convert.ToInt32(role["Id"]);
                if (!TabItems.ContainsKey(roleId))
                {
                    role.Delete();
                }
            }
            // Rows deleted in the loop above are removed from the table by AcceptChanges.
            roles.AcceptChanges();
        }
        // Example: SelectedRoleType 3 with rows [Id 5 Type 1, Id 8 Type 3] selects 8; with no Type
        // 3 row it falls back to the first row, 5. An empty role table makes Rows[0] throw.
        if (selectedRoleId == 0)
        {
            if (SelectedRoleType != 0)
            {
                foreach (DataRow role in roles.Rows)
                {
                    if (Convert.ToInt32(role["Type"]) == SelectedRoleType)
                    {
                        selectedRoleId = Convert.ToInt32(role["Id"]);
                        break;
                    }
                }
                selectedRoleId = selectedRoleId != 0 ? selectedRoleId : Convert.ToInt32(roles.Rows[0]["Id"]);
            }
            else
            {
                selectedRoleId = Convert.ToInt32(roles.Rows[0]["Id"]);
            }
        }
        roleList.DataSource = roles;
        roleList.DataBind();
        return roles;
    }

    /// <summary>
    /// Narrows the given table in place and returns it. Example: filter "7" with project Ids 3 and
    /// 7 leaves only project 7; "-1" returns every row.
    /// </summary>
    private DataTable aplayProjectFilterToProjectTable(DataTable projects)
    {
        if (FilterCurrentProjectId == "-1")
        {
            return projects;
        }
        foreach (DataRow project in projects.Rows)
        {
            int projectId = Convert.ToInt32(project["Id"]);
            if (projectId.ToString() != FilterCurrentProjectId)
            {
                project.Delete();
            }
        }
        projects.AcceptChanges();
        return projects; ;
    }
    /// <summary>
    /// Roles with a null ProjectId stay under any filter; only roles bound to a different project
    /// are removed.
    /// </summary>
    private DataTable aplayProjectFilterToRoleTable(DataTable roles)
    {
        if (FilterCurrentProjectId == "-1")
        {
            return roles;
        }
        foreach (DataRow role in roles.Rows)
        {
            if (role["ProjectId"] != DBNull.Value)
            {
                int projectId = Convert.ToInt32(role["ProjectId"]);
                if (projectId.ToString() != FilterCurrentProjectId)
                {
                    role.Delete();
                }
            }
        }
        roles.AcceptChanges();
        return roles;
    }

    /// <summary>
    /// Copies the drawn tree back into TabItems[selectedRoleId], so it must run before
    /// selectedRoleId changes or the tree is rebuilt. Tree nodes are matched to stored nodes by Gid
    /// string, and a node with no match is skipped. A null Expanded value counts as expanded.
    /// Checked state is copied only for nodes with a checkbox, so inherited entries stay unchecked.
    /// Children are looked up only inside a matched project node's BatchTypes.
    /// </summary>
    public void StoreUIChanges()
    {
        int key = selectedRoleId;
        TVStoredNode[] oldData = TabItems[key];
        foreach (TreeNode node in tvProjects.Nodes)
        {
            TVStoredNode projectModelData = Array.Find(oldData, delegate(TVStoredNode item) { return item.Gid.ToString() == node.Value; });
            if (projectModelData != null)
            {
                projectModelData.Expanded = (node.Expanded ?? true);
            }
            if (node.ShowCheckBox == true && projectModelData != null)
            {
                projectModelData.IsChecked = node.Checked;
            }
            foreach (TreeNode childNode in node.ChildNodes)
            {
                if (projectModelData != null && childNode.ShowCheckBox == true)
                {
                    TVStoredNode batchModelData = Array.Find(projectModelData.BatchTypes, delegate(TVStoredNode item) { return item.Gid.ToString() == childNode.Value; });
                    if(batchModelData !=null)
                        batchModelData.IsChecked = childNode.Checked;
                }
            }
        }
        
    }
}
