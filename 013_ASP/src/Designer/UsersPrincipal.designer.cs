using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of UsersPrincipal from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class UsersPrincipal
{
    protected global::ASP.principalimport_ascx Import;
    protected global::System.Web.UI.WebControls.Label Label4;
    protected global::System.Web.UI.WebControls.Panel Panel1;
    protected global::System.Web.UI.WebControls.Panel Panel2;
    protected global::System.Web.UI.WebControls.Button btnDelete;
    protected global::System.Web.UI.WebControls.Button btnNew;
    protected global::System.Web.UI.WebControls.Button btnSeek;
    protected global::System.Web.UI.WebControls.CustomValidator enableDeleteValidator;
    protected global::AjaxControlToolkit.ToolkitScriptManager mainScriptManager;
    protected global::ASP.roundedheader_ascx roundedHeader;
    protected global::System.Web.UI.WebControls.TextBox txtName;
    protected global::System.Web.UI.WebControls.SqlDataSource usersSource;
    protected global::System.Web.UI.WebControls.GridView usersView;
}
