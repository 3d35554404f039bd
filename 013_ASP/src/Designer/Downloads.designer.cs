using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of Downloads from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class Downloads
{
    protected global::System.Web.UI.WebControls.HiddenField MonitoringOperator;
    protected global::System.Web.UI.WebControls.Button btnInstall;
    protected global::System.Web.UI.WebControls.Content dataContent;
    protected global::System.Web.UI.WebControls.LinkButton lbtnShowHelp;
    protected global::System.Web.UI.WebControls.LinkButton lbtnShowReq;
    protected global::System.Web.UI.WebControls.Literal litScanStation;
    protected global::System.Web.UI.WebControls.Literal litScanStationDesc;
    protected global::System.Web.UI.WebControls.Literal litScanStationReqDesc;
}
