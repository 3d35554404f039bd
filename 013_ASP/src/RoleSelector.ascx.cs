/*
 * Role drop-down filled during each request's Init from the current project's roles. Each item
 * shows a resource-derived name and carries the role type number as its value, and RoleType maps
 * between the list's "-1" value and an empty string.
 */
using System;
using System.Data;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class RoleSelector : System.Web.UI.UserControl
{
    public string RoleType
    {
        set
        {
            int allValueInt = -1;
            // For example, setting "" or null selects the "-1" item, and setting "3" selects the
            // item whose value is "3".
            rolesList.SelectedValue = !String.IsNullOrEmpty(value) ? value : allValueInt.ToString();
        }
        get
        {
            int allValueInt = -1;
            return rolesList.SelectedValue != allValueInt.ToString() ? rolesList.SelectedValue : String.Empty;
        }
    }

    protected void Page_Init()
    {
        this.fillRolesList(Configuration.CurrentConnectionString);
    }

    private void fillRolesList(String connString)
    {
        DataTable result = SqlDBManager.GetRoles(connString, Configuration.CurrentProjectId);
        foreach (DataRow row in result.Rows)
        {
            int roleType = SqlDBManager.ColumnToInt(row["Type"]);
            ListItem listItem = new ListItem(ResourceHelper.LoadRoleName(roleType, Convert.ToString(row["Name"])),
                roleType.ToString());
            rolesList.Items.Add(listItem);
        }
        Utility.FillAllItemsToolTips(rolesList);
    }
}
