/*
 * Shows all users in a drop-down, topped by a "-1" item meaning all users, which UserId reads back
 * as an empty string. The list is rebuilt from the database at every Init. RefreshUsersList
 * rebuilds it on demand and restores the earlier choice if that user is still listed.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class OperatorSelector : System.Web.UI.UserControl
{
    protected DropDownList usersList;

    #region Public properties

    public string UserId
    {
        get
        {
            if (usersList.SelectedValue == (-1).ToString())
                return String.Empty;
            else
                return usersList.SelectedValue;
        }
        set
        {
            // A non-empty value must match an item already bound, so the list has to be filled
            // before this setter runs.
            usersList.SelectedValue = (!String.IsNullOrEmpty(value)) ? value : (-1).ToString();
        }
    }

    
    #endregion

    public void RefreshUsersList()
    {
        // The current choice is saved first, because fillUsersList clears the items.
        string prevUserId = UserId;
        fillUsersList(Configuration.CurrentConnectionString);
        // If the earlier user is gone, the selection stays as the refill left it.
        if( usersList.Items.FindByValue(prevUserId) != null)
            UserId = prevUserId;
    }

    #region Private methods

    /// <summary>
    /// Runs on postbacks too, and Init comes before posted data is applied, so the posted choice
    /// can still select an item afterwards.
    /// </summary>
    protected void Page_Init()
    {
        fillUsersList(Configuration.CurrentConnectionString);
    }

    private void fillUsersList(String connString)
    {
        usersList.Items.Clear();
        usersList.DataSource = SqlDBManager.GetUsers(connString);
        usersList.DataTextField = "Name";
        usersList.DataValueField = "Id";
        usersList.DataBind();

        ListItem newItem = new ListItem(ResourceHelper.LoadResString("ALL_USERS_ITEM"), (-1).ToString());
        usersList.Items.Insert(0, newItem);
    }


    #endregion
}
