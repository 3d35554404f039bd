/*
 * Fills a drop-down with projects on the first request, selects the active project, and leaves the
 * page by redirect when there are none. Callers read the choice as an id or a name.
 * GetSelectedItem and OnSelectedItemChange override the base selector class, and the second one
 * raises ProjectChange.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Data;

using BdpDalLib.Helpers;
using DbcDalLib.SpecializedDAL;

public partial class SimpleProjectSelector : BaseSelectorController
{
    /// <summary>
    /// Делегат для описания обработчика события - при изменении выбранного проекта
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="newVal"></param>
    public delegate void ProjectChangeEventHandler(object sender, int newVal);
    /// <summary>
    /// Событие при изменении выбранного проекта
    /// </summary>
    public event ProjectChangeEventHandler ProjectChange;

    /// <summary>
    /// Write-only pass-through to the drop-down.
    /// </summary>
    public bool AutoPostBack
    {
        set
        {
            this.ddlProject.AutoPostBack = value;
        }
    }

    public bool EnableViewState
    {
        set
        {
            this.ddlProject.EnableViewState = value;
        }
    }
    
    /// <summary>
    /// Переопределяемый метод получения информации о выбранных заменителе
    /// </summary>
    /// <returns></returns>
    public override object GetSelectedItem()
    {
        int selectedId;
        // An empty or non-numeric value leaves selectedId at 0, so this returns 0 rather than
        // throwing.
        int.TryParse(ddlProject.SelectedValue, out selectedId);
        return selectedId;
    }

    /// <summary>
    /// Переопределяемый метод обработки изменения выбранных замателей
    /// </summary>
    /// <param name="selectedValue"></param>
    /// <returns></returns>
    public override object OnSelectedItemChange(object selectedValue)
    {
        int newProjectId;
        
        // A null value maps to 0, and any other value must be a boxed int or the cast throws.
        if (selectedValue == null)
            newProjectId = 0;
        else
            newProjectId = (int)selectedValue;

        if (ProjectChange != null)
            ProjectChange(this, newProjectId);
        
        return newProjectId;
    }

    /// <summary>
    /// Возвращает selected ID проекта
    /// </summary>
    public int SelectedProjectId
    {
        get
        {
            // Unlike GetSelectedItem, an empty value gives -1 here: with no items this returns -1,
            // while GetSelectedItem returns 0.
            return string.IsNullOrEmpty(ddlProject.SelectedValue) ? -1 : int.Parse(ddlProject.SelectedValue);
        }
    }

    /// <summary>
    /// Возвращает имя проекта
    /// </summary>
    public string SelectedProjectName
    {
        get
        {
            return ddlProject.SelectedItem == null ? "" : ddlProject.SelectedItem.Text;
        }
    }

    /// <summary>
    /// Загрузка страницы
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Page_Load(object sender, EventArgs e)
    {

        // Binding runs once, on the first request, and postbacks rely on the list's saved state.
        if (!Page.IsPostBack)
        {
            ddlProject.DataTextField = "Name";
            ddlProject.DataValueField = "Id";

            DataSet dsProject = ProjectDAL.SelectProjectList(-1, "bdp_ProjectSelector");
            ddlProject.DataSource = dsProject;
            ddlProject.DataValueField = "Id";
            ddlProject.DataTextField = "Name";
            ddlProject.DataBind();

            if (ddlProject.Items.Count > 0)
            {
                // The active project id must be one of the bound values, or the list control
                // throws on this assignment.
                ddlProject.SelectedValue = base.ActiveProjectID.ToString();
            }
            else
            {
                // When there are no projects, the first visit stores the current path in session
                // and redirects to the access-denied page with that path appended. A later visit,
                // with the path already stored, goes to the not-available page instead.
                if (Session["reloadurl"] == null)
                {
                    Session["reloadurl"] = Request.Url.AbsolutePath;
                    Response.Redirect("~/BdpWebAccessDenied.aspx" + Session["reloadurl"]);
                }
                else
                {
                    Response.Redirect("~/NotAvailableObjects.aspx");
                }
            }
           }
          }
    
  }
