/*
 * Fills a drop-down with senior verificators from the database on first load, puts an all-users
 * entry with value -1 at the top, and exposes the chosen id and display name. Setting the id to
 * null or empty selects that -1 entry.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public class SeniorVerificatorSelector : System.Web.UI.UserControl
{
    protected DropDownList usersList;

    public string SeniorVerificatorId
    {   
        get
        {
            return usersList.SelectedValue;
        }
        set
        {
            // Null or empty falls back to "-1", the all-users item loadData inserts; a value with
            // no matching item makes the list throw.
            usersList.SelectedValue = !string.IsNullOrEmpty(value) ? value : (-1).ToString();
        }
    }


    public string SelectedOperatorName
    {
        get
        {
            return usersList.SelectedItem.Text;
        }
    }
    
    
    public Unit Width
    {
        get { return usersList.Width; }
        set { usersList.Width = value; }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            loadData();
        }
    }

    private void loadData()
    {
        usersList.Items.Clear();
        usersList.DataSource = SqlDBManager.GetSeniorVerificators(Configuration.CurrentConnectionString);
        usersList.DataTextField = "Name";
        usersList.DataValueField = "UserId";
        usersList.DataBind();

        // Inserted after DataBind so binding does not drop it, and at index 0 so it appears first.
        ListItem item = new ListItem(ResourceHelper.LoadResString("ALL_USERS_ITEM"), "-1");
        usersList.Items.Insert(0, item);
    }
}
