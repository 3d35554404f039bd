using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of GroupPrincipal from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class GroupPrincipal
{
    protected global::ASP.principalgroupsselector_ascx Groups;
    protected global::ASP.principalrolesselector_ascx Roles;
    protected global::ASP.principalusersselector_ascx Users;
    protected global::System.Web.UI.WebControls.Button btnCancel;
    protected global::System.Web.UI.WebControls.Button btnSave;
    protected global::System.Web.UI.WebControls.Content dataContent;
    protected global::System.Web.UI.WebControls.Label lblFullName;
    protected global::System.Web.UI.WebControls.Label lblLogin;
    protected global::System.Web.UI.WebControls.Label lblTitle;
    protected global::AjaxControlToolkit.ToolkitScriptManager mainScriptManager;
    protected global::System.Web.UI.WebControls.TextBox txtFullName;
    protected global::System.Web.UI.WebControls.TextBox txtUserName;
    protected global::System.Web.UI.WebControls.CustomValidator uniqueNameValidator;
    protected global::System.Web.UI.WebControls.RequiredFieldValidator userNameValidator;
}
