using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

using System.DirectoryServices.AccountManagement;
using BdpDalLib.Model;

/// <summary>
/// Компонент выбора групп принципалов
/// </summary>
public partial class PrincipalGroupsSelector : System.Web.UI.UserControl
{
    /// <summary>
    /// Делегат для описания обработчика события - изменения списка групп
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="newVal"></param>
    public delegate void GroupsListChangeEventHandler(object sender, List<ListItem> newVal);
    /// <summary>
    /// Событие - изменения списка групп
    /// </summary>
    public event GroupsListChangeEventHandler GroupsListChange;

    /// <summary>
    /// Выбранные в контроле групп
    /// </summary>
    public List<int> SelectedItemsIds 
    {
        // Unlike the roles selector, a non-integer item value throws here.
        get 
        {
            List<int> ids = new List<int>();
            foreach (ListItem li in cblGroups.Items)
            {
                if (!li.Selected) continue;
                ids.Add(Convert.ToInt32(li.Value));
            }
            
            return ids;
        }
        set 
        {
            this.LoadGroups(value);
        }
    }

    /// <summary>
    /// Загрузка группы по умолчанию
    /// </summary>
    /// <param name="validationGroup"></param>
    public void LoadDefaultGroups(string validationGroup)
    {
        List<int> groupIds = new List<int>();
        // The default group is looked up by the configured name; if it is missing or has no
        // positive Id, the list loads with nothing ticked.
        PrincipalGroup defaultGroup = new PrincipalGroup().GetByName(BdpWebConfig.AppSettings.AccountLoginSettings.DefaultAccountGroup);
        if (defaultGroup != null && defaultGroup.Id > 0)
        {
            groupIds.Add(defaultGroup.Id);
        }
        
        // установить выбор групп по умолчанию
        this.LoadGroups(groupIds);
        // This attaches the handler to the first item of the rebuilt list, if there is one.
        if (groupIds.Count > 0 && cblGroups.Items.Count > 0 && BdpWebConfig.AppSettings.AccountLoginSettings.RequerfAssigningGroupRolesBeforeLogin)
            cblGroups.Items[0].Attributes["onclick"] = "CheckChangeEvent(this, " + validationGroup + ");";
    }

    /// <summary>
    /// Загрузка страницы
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
	protected void Page_Load(object sender, EventArgs e)
	{
        // Before the first load the list is empty, so the container starts hidden until LoadGroups
        // runs.
        groupsCnt.Visible = cblGroups.Items.Count > 0;
        if (!IsPostBack)
            LoadGroups(new List<int>());
    }

    /// <summary>
    /// Загрузка групп из БД
    /// </summary>
    /// <param name="selectedIds"></param>
    private void LoadGroups(List<int> selectedIds)
    {
        cblGroups.Items.Clear();

        List<AccountGroup> groups = AccountGroup.GetAll();
        foreach (AccountGroup group in groups)
        {
            System.Web.UI.WebControls.ListItem li = new ListItem(group.Description, group.Id.ToString());
            li.Selected = selectedIds.Contains(group.Id);
            cblGroups.Items.Add(li);
        }
        
        groupsCnt.Visible = cblGroups.Items.Count > 0;
            
        // Subscribers get every item, ticked or not, and the event fires on every load, including
        // the first.
        if (GroupsListChange != null)
            GroupsListChange(this, cblGroups.Items.Cast<ListItem>().ToList());
    }
}
