using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of FilteredPage from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class FilteredPage
{
    protected global::System.Web.UI.WebControls.ContentPlaceHolder FilterContent;
    protected global::System.Web.UI.WebControls.Label Label1;
    protected global::System.Web.UI.WebControls.ContentPlaceHolder MainContent;
    protected global::System.Web.UI.WebControls.Panel Panel1;
    protected global::System.Web.UI.WebControls.Panel Panel2;
    protected global::System.Web.UI.WebControls.Button btnDelete;
    protected global::System.Web.UI.WebControls.Button btnNew;
    protected global::System.Web.UI.WebControls.LinkButton btnSwitchView;
    protected global::System.Web.UI.WebControls.View emptyView;
    protected global::System.Web.UI.WebControls.MultiView filterViews;
    protected global::System.Web.UI.WebControls.DropDownList filtersList;
    protected global::System.Web.UI.WebControls.Label lblFilterDescription;
    protected global::ASP.blueroundedfooter_ascx roundedFooter;
    protected global::ASP.blueroundedheader_ascx roundedHeader;
    protected global::System.Web.UI.WebControls.View settingsView;
}
