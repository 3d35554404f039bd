using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of Project from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class Project
{
    protected global::System.Web.UI.WebControls.ContentPlaceHolder ProjectContent;
    protected global::System.Web.UI.WebControls.Content ProjectMasterContent;
    protected global::System.Web.UI.WebControls.ImageButton btnRefresh;
    protected global::System.Web.UI.WebControls.Label lblNoPermissions;
    protected global::System.Web.UI.WebControls.Label lblRefreshTimeCaption;
    protected global::System.Web.UI.WebControls.Label lblSelectProject;
    protected global::System.Web.UI.WebControls.View noPermissionsView;
    protected global::System.Web.UI.WebControls.View projectView;
    protected global::System.Web.UI.WebControls.View undefinedProjectView;
}
