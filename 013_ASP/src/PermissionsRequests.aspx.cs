/*
 * Lists permissions requests for an administrator and lets each one be marked as processed. The
 * first load fills the filter combo and binds the active requests. Changing the filter re-queries
 * with the matching processed flag, and processing a request reloads the page so the list and the
 * active count are rebuilt. Users without admin permission are transferred to the access denied
 * page on every request.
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

using System.Data.SqlClient;


public partial class PermissionsRequests : BasePage, IMonitoringPage
{

    public enum RequestsFilterType
    {
        All = 0,
        Active = 1,
        Processed = 2
    };

    protected System.Web.UI.WebControls.Label lblRequests;
    protected System.Web.UI.WebControls.DropDownList cmbFilter;
    protected System.Web.UI.WebControls.Repeater requestsList;

    /// <summary>
    /// loadData resets the combo to its first item, Active, so setFilterParameters then queries
    /// active requests again; a refresh always ends on the Active filter.
    /// </summary>
    public void RefreshData()
    {
        loadData();
        setFilterParameters();
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.PermissionsRequests;
        }
    }

    public bool IsSortable
    {
        get
        {
            return true;
        }
    }

    #region Data Events

    protected void DataSelecting(Object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
    }

    #endregion

    #region Events

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!this.Page.IsPostBack)
        {
            Configuration.CurrentMenuItem = "PermissionsItem";
        }
        // on every request, postbacks included, so a request is processed only by an administrator
        if (!SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId))
        {
            Server.Transfer("AccessDenied.aspx");
        }
        if (!this.Page.IsPostBack)
        {
            loadData();
        }
    }

    private void loadData()
    {
        cmbFilter.Items.Clear();

        // Passing false asks for unprocessed requests; the row count of this same table goes into
        // the Active item's text, so with 3 rows the resource format receives 3 as its argument.
        DataTable data = SqlDBManager.GetPermissionsRequests(Configuration.CurrentConnectionString, null, false);

        string itemText = string.Format(GetLocalResourceString("COMBO_ACTIVE_ITEM.Text"), data.Rows.Count);

        ListItem item = new ListItem(itemText, RequestsFilterType.Active.ToString());
        cmbFilter.Items.Add(item);

        cmbFilter.Items.Add(new ListItem(GetLocalResourceString("COMBO_PROCESSED_ITEM.Text"), RequestsFilterType.Processed.ToString()));

        cmbFilter.Items.Add(new ListItem(GetLocalResourceString("COMBO_ALL_ITEM.Text"), RequestsFilterType.All.ToString()));

        cmbFilter.SelectedIndex = 0;

        requestsList.DataSource = data;
        requestsList.DataBind();
    }

    private void setFilterParameters()
    {
        // All matches neither test below and keeps null, which is passed as the processed filter;
        // Processed gives true and Active gives false.
        bool? processed = null;
        if (String.Equals(cmbFilter.SelectedValue, RequestsFilterType.Processed.ToString(), StringComparison.InvariantCultureIgnoreCase))
        {
            processed = true;
        }

        if (String.Equals(cmbFilter.SelectedValue, RequestsFilterType.Active.ToString(), StringComparison.InvariantCultureIgnoreCase))
        {
            processed = false;
        }

        DataTable data = SqlDBManager.GetPermissionsRequests(Configuration.CurrentConnectionString, null, processed);

        requestsList.DataSource = data;
        requestsList.DataBind();
    }

    protected void cmbFilter_SelectedIndexChanged(object sender, System.EventArgs e)
    {
        setFilterParameters();
    }

    protected void Process_Click(object sender, EventArgs e)
    {
        // The button's CommandArgument holds the request id; int.Parse throws when it is not an
        // integer.
        int requestId = int.Parse(((Button)sender).CommandArgument);

        SqlDBManager.ProcessPermissionsRequests(Configuration.CurrentConnectionString, requestId);

        // Redirecting to the same URL makes the next request a fresh GET, so Page_Load runs
        // loadData and the active count reflects the processed request.
        Response.Redirect(Request.Url.ToString());
    }

    #endregion

}
