using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of MonitoringBatches from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class MonitoringBatches
{
    protected Panel Panel1;
    protected Panel Panel2;
    protected ObjectDataSource batchesSource;
    protected GridView batchesView;
    protected global::ASP.roundedheader_ascx roundedHeader;
    protected global::ASP.tableheader_ascx tableHeader;
}
