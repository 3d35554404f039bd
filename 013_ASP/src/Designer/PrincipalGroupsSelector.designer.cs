using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of PrincipalGroupsSelector from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class PrincipalGroupsSelector
{
    protected Label Label4;
    protected global::AjaxControlToolkit.ModalPopupExtender ModalPopupExtender;
    protected Panel Panel1;
    protected Panel Panel2;
    protected UpdatePanel UP;
    protected Button btnPanelCancel;
    protected Button btnPanelOk;
    protected GridView groupsView;
    protected Label lblPopUpTitle;
    protected LinkButton lbtnClose;
    protected LinkButton lbtnSelect;
    protected Panel pnlGroupsList;
    protected global::ASP.roundedheader_ascx roundedHeader;
    protected GridView selectedGroupsView;
}
