/*
 * Project drop-down that fills itself from the database on the first request and keeps its items
 * across postbacks. Other code reads or sets the selection through ProjectId, or subscribes to
 * ProjectChange, which fires with the new ID when the list's selection-changed handler runs.
 */
using System;
using System.Configuration;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Data.SqlClient;

public partial class ProjectSelector : System.Web.UI.UserControl
{

    public delegate void ProjectChangedEventHandler(object sender, int newProjectId);

    public event ProjectChangedEventHandler ProjectChange;


    public int ProjectId
    {
        set
        { 
            projectsList.SelectedValue = value.ToString();
        }
        // Returns -1 when the all-projects item is selected.
        get { return Int32.Parse(projectsList.SelectedValue); }
    }

    public string ProjectName
    {
        get { return projectsList.SelectedItem.Text; }
    }

    public Unit Width
    {
        get { return projectsList.Width; }
        set { projectsList.Width = value; }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            this.loadData();
        }
    }

    private void loadData()
    {
        projectsList.Items.Clear();
        DataTable resultTable = SqlDBManager.GetProjects(Configuration.CurrentConnectionString);
        projectsList.DataSource = resultTable;
        projectsList.DataTextField = "Name";
        projectsList.DataValueField = "Id";
        projectsList.DataBind();
        ListItem listItem = new ListItem(ResourceHelper.LoadResString("ALL_PROJECTS_ITEM"), "-1");
        // This is inserted after DataBind, which replaces bound items, so the all-projects entry
        // stays first with value -1.
        projectsList.Items.Insert(0, listItem);
    }

    protected void projectsList_SelectedIndexChanged(object sender, EventArgs e)
    {
        // The event is raised only when a handler is attached.
        if (ProjectChange != null)
        {
            ProjectChange(this, Int32.Parse(projectsList.SelectedValue));
        }
    }
}
