using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of Cleanup from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class Cleanup
{
    protected global::System.Web.UI.WebControls.Label Label4;
    protected global::AjaxControlToolkit.TabContainer Tabs;
    protected global::System.Web.UI.UpdateProgress UpdateProgress;
    protected global::System.Web.UI.WebControls.Button btnCancel;
    protected global::System.Web.UI.WebControls.Button btnCancelStore;
    protected global::System.Web.UI.WebControls.Button btnRun;
    protected global::System.Web.UI.WebControls.LinkButton btnShowInfo;
    protected global::System.Web.UI.WebControls.Button btnStore;
    protected global::System.Web.UI.WebControls.CheckBox chkAEventLog;
    protected global::System.Web.UI.WebControls.CheckBox chkAReportData;
    protected global::System.Web.UI.WebControls.CheckBox chkAutomatic;
    protected global::System.Web.UI.WebControls.CheckBox chkCompleteBatchs;
    protected global::System.Web.UI.WebControls.CheckBox chkEventLog;
    protected global::System.Web.UI.WebControls.CheckBox chkReportData;
    protected global::System.Web.UI.WebControls.Content dataContent;
    protected global::System.Web.UI.WebControls.Image imgInfo;
    protected global::System.Web.UI.WebControls.Image imgRefresh;
    protected global::System.Web.UI.WebControls.Label lblADeleteHeader;
    protected global::System.Web.UI.WebControls.Label lblAttention;
    protected global::System.Web.UI.WebControls.Label lblAttentionText;
    protected global::System.Web.UI.WebControls.Label lblAutomaticDesc;
    protected global::System.Web.UI.WebControls.Label lblBatchSettingsDesc;
    protected global::System.Web.UI.WebControls.Label lblBatchsForDeleteDescription;
    protected global::System.Web.UI.WebControls.Label lblCompleteBatchsCleanupLastDate;
    protected global::System.Web.UI.WebControls.Label lblCompleteBatchsCount;
    protected global::System.Web.UI.WebControls.Label lblCurrentState;
    protected global::System.Web.UI.WebControls.Label lblDataDelete;
    protected global::System.Web.UI.WebControls.Label lblDataSuffix;
    protected global::System.Web.UI.WebControls.Label lblErrorValue;
    protected global::System.Web.UI.WebControls.Label lblEventLogCleanupLastDate;
    protected global::System.Web.UI.WebControls.Label lblEventLogDataCount;
    protected global::System.Web.UI.WebControls.Label lblNameValue;
    protected global::System.Web.UI.WebControls.Label lblOlderHeader;
    protected global::System.Web.UI.WebControls.Label lblReportDataCleanupLastDate;
    protected global::System.Web.UI.WebControls.Label lblReportDataCount;
    protected global::System.Web.UI.WebControls.Label lbllastDeleteDate;
    protected global::AjaxControlToolkit.ToolkitScriptManager mainScriptManager;
    protected DayCountSelector oldDaysAEvents;
    protected DayCountSelector oldDaysAReportData;
    protected DayCountSelector oldDaysCount;
    protected global::AjaxControlToolkit.TabPanel pnlAutoCleanUp;
    protected global::AjaxControlToolkit.TabPanel pnlHandCleanup;
    protected global::System.Web.UI.Timer timerProgress;
    protected global::System.Web.UI.UpdatePanel upnlAutomaticCleanup;
    protected global::System.Web.UI.UpdatePanel upnlHandCleanup;
}
