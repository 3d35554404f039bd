/*
 * Lists a principal's users in a repeater. Setting PrincipalId immediately loads them through
 * SqlDBManager.GetUsersInGroup and binds usersList.
 */
using System;

/// <summary>
/// Список пользователей принципала
/// </summary>
public class PrincipalUsers : System.Web.UI.UserControl
{
    protected System.Web.UI.WebControls.Repeater usersList;

    private int principalId;
    /// <summary>
    /// ID принципала
    /// </summary>
    public int PrincipalId
    {
        get
        {
            return principalId;
        }
        set
        {
            principalId = value;
            // Binding happens inside the setter, so usersList must already be built when
            // PrincipalId is assigned; otherwise it is null.
            loadDate();
        }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        
    }

    private void loadDate()
    {
        // Выбираем пользователей 
        usersList.DataSource = SqlDBManager.GetUsersInGroup(Configuration.CurrentConnectionString, PrincipalId);
        
        usersList.DataBind();
    }
}
