using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of BatchFilter from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class BatchFilter
{
    protected global::System.Web.UI.WebControls.Label Label1;
    protected global::System.Web.UI.WebControls.Label Label2;
    protected global::System.Web.UI.WebControls.Label Label3;
    protected global::System.Web.UI.WebControls.Label Label4;
    protected global::System.Web.UI.WebControls.Label Label5;
    protected global::System.Web.UI.WebControls.Label Label6;
    protected global::ASP.batchtypeselector_ascx batchTypeSelector;
    protected global::ASP.dateselector_ascx dateFrom;
    protected global::ASP.dateselector_ascx dateTo;
    protected global::System.Web.UI.WebControls.Label lblMaskDescription;
    protected FOOperatorSelector operatorSelector;
    protected global::ASP.priorityselector_ascx prioritySelector;
    protected global::ASP.stageselector_ascx stageSelector;
    protected global::System.Web.UI.WebControls.TextBox txtBatchName;
}
