/*
 * Shows per stage counts of waiting and processed batches, documents and pages for the current
 * project in a grid fed by a SqlDataSource, and plugs into the shared report base page. The data
 * source gets its connection string and provider on every request. Its projectId parameter is set
 * on the first load and on RefreshData, and a long command timeout is set just before each select.
 * GetGridViewCellText lets the base page read each cell's text by column index.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;


public partial class Stages : ReportBasePage, IMonitoringPage
{

    private enum StagesViewColumnIndex
    {
        Stage = 0,
        WaitBatches = 1,
        WaitDocs = 2,
        WaitPages = 3,
        ProcBatches = 4,
        ProcDocs = 5,
        ProcPages = 6
    }

    protected Button btnSave;
    protected Button btnPrintVersion;
    
    protected RoundedHeader roundedHeader;
    protected Label Label1;
    protected Panel Panel2;
    protected GridView batchStagesView;
    protected Panel Panel1;
    protected SqlDataSource batchStagesSource;

    public void RefreshData()
    {
        // The project id is set again before rebinding so a refresh follows any change of the
        // current project.
        batchStagesSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();

        batchStagesView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.Stages;
        }
    }

    public bool IsSortable
    {
        get
        {
            return false;
        }
    }

    #region Events

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "MonitoringItem";
            batchStagesSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
        }

        // These are set on every request, postbacks included, so any select in this request uses
        // the current connection and provider.
        batchStagesSource.ConnectionString = Configuration.CurrentConnectionString;
        batchStagesSource.ProviderName = SqlDBManager.GetProviderName();
    }

    #endregion

    #region Data Events

    protected void DataSelecting(Object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // CommandTimeout is in seconds, so a select may run up to 1200 s, which is 20 minutes,
        // before timing out.
        e.Command.CommandTimeout = 1200;
    }

    #endregion

    protected override ReportManager.ReportType ReportType
    {
        get
        {
            return ReportManager.ReportType.BatchesByStages;
        }
    }

    protected override GridView CurrentView
    {
        get
        {
            return batchStagesView;
        }
    }

    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        StagesViewColumnIndex item = (StagesViewColumnIndex) i;

        switch (item)
        {
            case StagesViewColumnIndex.Stage:
                // The stage column is read from its lblStage label rather than from the cell's
                // Text; the count columns below are read from cell text.
                return ((Label) row.FindControl("lblStage")).Text;
            
            case StagesViewColumnIndex.WaitBatches:
            case StagesViewColumnIndex.WaitDocs:
            case StagesViewColumnIndex.WaitPages:
            case StagesViewColumnIndex.ProcBatches:
            case StagesViewColumnIndex.ProcDocs:
            case StagesViewColumnIndex.ProcPages:
                return row.Cells[i].Text;
        }

        // An index past ProcPages matches no case, because casting an int to the enum does not
        // check its range, so it falls back to the cell text.
        return row.Cells[i].Text;
    }
}
