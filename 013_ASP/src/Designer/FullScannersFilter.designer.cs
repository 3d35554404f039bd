using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of FullScannersFilter from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class FullScannersFilter
{
    protected global::System.Web.UI.WebControls.Label Label1;
    protected global::System.Web.UI.WebControls.Label Label2;
    protected global::System.Web.UI.WebControls.Label Label3;
    protected global::ASP.batchtypeselector_ascx batchTypeSelector;
    protected global::ASP.dateselector_ascx dateFrom;
    protected global::ASP.dateselector_ascx dateTo;
    protected global::ASP.operatorselector_ascx operatorSelector;
}
