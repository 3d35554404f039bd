/*
 * Frames every monitoring page: it makes sure a connection string exists, fills the project
 * drop-down, and picks one of three content views based on whether a project is selected and
 * whether the user has the permission checked. Page_Init redirects to DBConnection.aspx on a first
 * request that has no connection string, then binds the project list on every request. Page_Load
 * needs the content page to implement IMonitoringPage, and it sets the views and the
 * permission-request link. SelectProject and Refresh are event handlers that store the new project
 * or rebind the list, then ask the content page to reload its data.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Xml.Linq;

public partial class Project : System.Web.UI.MasterPage
{
    /// <summary>
    /// Indexes into the views of contentViews; they must follow the order the views are declared in
    /// the markup.
    /// </summary>
    private const int UndefinedProjectViewIndex = 0;
    private const int NoPermissionsViewIndex = 1;
    private const int SelectedProjectViewIndex = 2;

    protected void Page_Init()
    {
        // The redirect to the connection page is only considered on the first request; on a
        // postback the project list is bound regardless.
        if (!IsPostBack && String.IsNullOrEmpty(Configuration.CurrentConnectionString))
        {
            Response.Redirect("DBConnection.aspx");
        }

        fillProjectsList(Configuration.CurrentConnectionString);
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        IMonitoringPage page = Page as IMonitoringPage;
        Utility.Assert(page != null, "MSG_ERR_NON_IMONITORING_PAGE");
        
        // On report, session, principal and permission-request pages the project selector is
        // hidden, because these pages do not depend on a project.
        bool isProjestIndependentPage = isProjectIndependentPage(page);
        showSelectProjectControls(!isProjestIndependentPage);

        if (!IsPostBack)
        {
            string connString = Configuration.CurrentConnectionString;
            int projectId = Configuration.CurrentProjectId;
            int userId = Configuration.CurrentUserId;

            // A user who has neither admin nor monitoring permission is transferred to
            // AccessDenied.aspx; false means the form and query string are not passed on.
            bool isMon = hasMonitoringPermission(connString, userId);

            if (!isMon)
            {
                Server.Transfer("AccessDenied.aspx", false);
            }

            lblRefreshTime.Text = DateTime.Now.ToString();

            // Example: with no project chosen (id -1), a Sessions page still gets the
            // selected-project view because it is project-independent, while a Summary page gets
            // the "undefined project" view.
            if (projectId == -1 && page.PageType != FCConstants.PageType.Users && !isProjestIndependentPage)
            {
                contentViews.ActiveViewIndex = UndefinedProjectViewIndex;
            }
            else
            {
                contentViews.ActiveViewIndex = SelectedProjectViewIndex;
                // This check also passes for admins, as does the check above.
                if (hasMonitoringPermission(connString, userId))
                {
                    contentViews.ActiveViewIndex = SelectedProjectViewIndex;
                }
                else
                {
                    SqlDBManager.EnsureUserExists(Page.User.Identity.Name, Configuration.CurrentConnectionString);
                    contentViews.ActiveViewIndex = NoPermissionsViewIndex;
                }
            }
        }

		// Only the None and Summary page types show the pending permission-request count,
		// formatted into a localized message.
		if (page.PageType == FCConstants.PageType.None || page.PageType == FCConstants.PageType.Summary)
		{
			hlPermissionRequest.Visible = true;
			int numberOfPermissionsRequests = SqlDBManager.GetPermissionsRequests(
							Configuration.CurrentConnectionString,
							null,
							false).Rows.Count;
			hlPermissionRequest.Text = String.Format(
                ResourceHelper.LoadResString("PERMISSIONSREQUEST_MSG_FORMAT"),
							numberOfPermissionsRequests);
		}
		else
		{
			hlPermissionRequest.Visible = false;
		}
        
        setNotSelectedProjectStyle();
    }

    protected void SelectProject(object sender, EventArgs e)
    {
        // The new id is stored before the permission check so every later read of
        // Configuration.CurrentProjectId sees the chosen project.
        Configuration.CurrentProjectId = Convert.ToInt32(projectsList.SelectedValue);

        if (hasMonitoringPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId))
        {
            contentViews.ActiveViewIndex = SelectedProjectViewIndex;
            // Project-scoped filter ids are cleared before the report page rebuilds its filter and
            // the page reloads data, so the old project's filters are not applied.
            resetProjectFilters();

            IReportPage reportPage = Page as IReportPage;
            if (reportPage != null)
            {
                reportPage.RefreshFilter();
            }

            (Page as IMonitoringPage).RefreshData();
        }
        else
        {
            contentViews.ActiveViewIndex = NoPermissionsViewIndex;
        }
        
        // Once a real project has been picked, the "select project" placeholder (value -1) is
        // removed if it is still the first item.
        ListItem firstProject = projectsList.Items[0];
        if (firstProject.Value == (-1).ToString())
        {
            projectsList.Items.Remove(firstProject);
        }
    }

    private void showSelectProjectControls(bool isShow)
    {
        lblProjects.Visible = isShow;
        projectsList.Visible = isShow;
    }

    private bool isProjectIndependentPage(IMonitoringPage page)
    {
        return page.PageType == FCConstants.PageType.CorrectorFullReport ||
               page.PageType == FCConstants.PageType.CorrectorGeneralReport ||
               page.PageType == FCConstants.PageType.VerificatorFullReport ||
               page.PageType == FCConstants.PageType.VerificatorGeneralReport ||
               page.PageType == FCConstants.PageType.Sessions ||
               page.PageType == FCConstants.PageType.UsersPrincipal ||
               page.PageType == FCConstants.PageType.GroupsPrincipal ||
               page.PageType == FCConstants.PageType.PermissionsRequests;
    }

    private void resetProjectFilters()
    {
        foreach (SqlDBManager.FilterType type in Enum.GetValues(typeof(SqlDBManager.FilterType)))
        {
            switch (type)
            {
                // The None, ErrorLog and EventLog filter types are left as they are; every other
                // type has its filter id reset to -1, and the temporary filter is cleared.
                case SqlDBManager.FilterType.None:
                case SqlDBManager.FilterType.ErrorLog:
                case SqlDBManager.FilterType.EventLog:
                    break;
                default:
                    Configuration.SetCurrentFilterId(type, -1);
                    Configuration.IsTemporaryFilterUsed = false;
                    Configuration.TemporaryFilterType = SqlDBManager.FilterType.None;
                    break;
            }
        }
    }

    private bool hasMonitoringPermission(string connString, int userId)
    {
        return SqlDBManager.HasAdminPermission(connString, userId) ||
               SqlDBManager.HasMonitoringPermission(connString, userId);
    }

    private void fillProjectsList(string connString)
    {
        projectsList.Items.Clear();
        projectsList.DataSource = Utility.MarkTestProjectInTable(SqlDBManager.GetProjects(connString));
        projectsList.DataTextField = "Name";
        projectsList.DataValueField = "Id";
        // Clearing the selection before DataBind stops a stale selected value from being applied
        // to the newly bound items.
        projectsList.SelectedValue = null;
        projectsList.DataBind();

        // The placeholder is only added when no project is current, so the "-1" value selected
        // below is always present in that case.
        if (Configuration.CurrentProjectId == -1)
        {
            ListItem undefinedProject = new ListItem(
                (string)GetLocalResourceObject("SELECT_PROJECT_ITEM.Text"),
                (-1).ToString());
            projectsList.Items.Insert(0, undefinedProject);
        }

        projectsList.SelectedValue = Configuration.CurrentProjectId.ToString();
    }
    
    private void setNotSelectedProjectStyle()
    {
        // Greys out the placeholder item when it is selected; it is called again after each
        // rebind, because rebinding creates new items without this style.
        if(projectsList.SelectedValue == (-1).ToString())
            projectsList.SelectedItem.Attributes.Add("style", "color: #C0C0C0;");
    }
    
    /// <summary>
    /// Reloads the content page's data, then rebinds the project list so newly added projects show
    /// up, and updates the refresh timestamp.
    /// </summary>
    protected void Refresh(object sender, EventArgs e)
    {
        (Page as IMonitoringPage).RefreshData();

        fillProjectsList(Configuration.CurrentConnectionString);
        setNotSelectedProjectStyle();
        lblRefreshTime.Text = DateTime.Now.ToString();
    }
}
