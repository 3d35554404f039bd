/*
 * Shows every account role from the database as a check box list and reports the ids of the
 * checked ones; assigning SelectedItemsIds rebuilds the list with those ids checked.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

using System.DirectoryServices.AccountManagement;
using BdpDalLib.Model;

/// <summary>
/// Компонент выбора ролей принципалов
/// </summary>
public partial class PrincipalRolesSelector : System.Web.UI.UserControl
{
    /// <summary>
    /// Выбранные в контроле ролей
    /// </summary>
    public List<int> SelectedItemsIds 
    {
        get 
        {
            List<int> ids = new List<int>();
            
            foreach (ListItem li in cblRoles.Items)
            {
                // Only checked items count, and a value that does not convert to an int is left
                // out rather than failing the read.
                if (!li.Selected) continue;
                try
                {
                    ids.Add(Convert.ToInt32(li.Value));
                }
                catch (Exception ex)
                {
                }
            }
            
            return ids;
        }
        set 
        {
            this.LoadGroups(value);
        }
    }

    /// <summary>
    /// Загрузка страницы
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
	protected void Page_Load(object sender, EventArgs e)
	{
        // Loads on the first request only while the list is still empty, so a selection the page
        // assigned earlier is kept.
        if (!IsPostBack && cblRoles.Items.Count == 0)
            LoadGroups(new List<int>());
    }

    /// <summary>
    /// Загрузка ролей из БД
    /// </summary>
    /// <param name="selectedIds"></param>
    private void LoadGroups(List<int> selectedIds)
    {
        // Clearing first stops repeated assignments from adding duplicate items.
        cblRoles.Items.Clear();

        List<AccountRole> allRoles = AccountRole.GetAll();
        foreach (AccountRole group in allRoles)
        {
            System.Web.UI.WebControls.ListItem li = new ListItem(group.Description, group.Id.ToString());
            li.Selected = selectedIds.Contains(group.Id);
            cblRoles.Items.Add(li);
        }
    }
}
