using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of EventFilter from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class EventFilter
{
    protected DocumentIdSelector DocumentIdSelector;
    protected global::System.Web.UI.WebControls.Label Label1;
    protected global::System.Web.UI.WebControls.Label Label2;
    protected global::System.Web.UI.WebControls.Label Label3;
    protected global::System.Web.UI.WebControls.Label Label4;
    protected global::System.Web.UI.WebControls.Label Label6;
    protected global::System.Web.UI.WebControls.Label Label7;
    protected global::ASP.batchselector_ascx batchSelector;
    protected global::System.Web.UI.WebControls.CheckBox chkSelectAll;
    protected global::ASP.dateselector_ascx dateFrom;
    protected global::ASP.dateselector_ascx dateTo;
    protected global::ASP.eventtypeselector_ascx eventSelector;
    protected global::ASP.operatorselector_ascx operatorSelector;
    protected ProjectAssociateSelector projectAssociateSelector;
    protected global::ASP.roleselector_ascx roleSelector;
}
