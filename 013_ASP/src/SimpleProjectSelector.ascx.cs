using System;
using System.Web;
using System.Web.Profile;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Data;
using ASP;

/// <summary>
/// Project dropdown that fires an event when the selected project changes
/// </summary>
public partial class SimpleProjectSelector : System.Web.UI.UserControl
{
    public delegate void ChangeProjectEventHandler(object sender, string newProjectId);
    public event ChangeProjectEventHandler ChangeCurrentProject;

    #region Properties

    protected DefaultProfile Profile
    {
        get { return (DefaultProfile)Context.Profile; }
    }
    protected global_asax ApplicationInstance
    {
        get { return (global_asax)Context.ApplicationInstance; }
    }

    #endregion

    #region events handlers

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
            loadData();
    }

    /// <summary>
    /// Fill dropdown with all projects
    /// </summary>
    private void loadData()
    {
        // The project list is fetched once per first load; on postbacks the dropdown items come
        // back from view state.
        DataTable projects = SqlDBManager.GetProjects(Configuration.CurrentConnectionString);
       
        projects = Utility.MarkTestProjectInTable(projects);
        // Sorting the default view orders the bound items by Name, because DataBind on a DataTable
        // uses its DefaultView.
        projects.DefaultView.Sort = "Name";
        ProjectsList.DataSource = projects;
        // Binding uses the Name/Id fields declared in the markup. The "-1" all-projects item is
        // inserted afterwards because DataBind replaces the item list.
        ProjectsList.DataBind();
        // Add in the list all projects item
        ProjectsList.Items.Insert(0, new ListItem(ResourceHelper.LoadResString("MSG_ALL_PROJECTS"), "-1"));         
    }

    /// <summary>
    /// Fire change project event, send selected projectid
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void ProjectsList_SelectedIndexChanged(object sender, EventArgs e)
    {
        // Sends the raw selected value, so subscribers must treat "-1" as "all projects".
        if (ChangeCurrentProject != null)
            ChangeCurrentProject(this, ProjectsList.SelectedValue);
    }

    #endregion
}
