/*
 * Shows a home-page panel with counts of SLA batches that are about to expire or have already
 * expired for the current project. The counts are queried during Init and again whenever a caller
 * invokes RefreshData. A configuration switch hides the whole control.
 */
using System;
using System.Web;
using System.DirectoryServices;
using System.Web.Configuration;
using System.Web.Security;
using System.Data;
using System.Web.UI.WebControls;


public partial class SLA : BaseTableControl {
    
    protected global::ASP.roundedheader_ascx roundedHeader;
    
    protected global::System.Web.UI.WebControls.Label lblSLAHeader;
    
    protected global::System.Web.UI.WebControls.LinkButton btnMore;
    
    protected global::System.Web.UI.WebControls.Label lblSLAInfo;
    
    protected global::System.Web.UI.WebControls.Panel Panel2;
    
    protected global::System.Web.UI.WebControls.Panel Panel1;
    
    protected new global::System.Web.Profile.DefaultProfile Profile {
        get {
            return ((global::System.Web.Profile.DefaultProfile)(this.Context.Profile));
        }
    }
    
    protected new global::ASP.global_asax ApplicationInstance {
        get {
            return ((global::ASP.global_asax)(this.Context.ApplicationInstance));
        }
    }
    
    public void RefreshData() {
        this.refreshSLAInfo();
    }
    
    /// <summary>
    /// The label is filled during Init, before later page events, and RefreshData repeats the same
    /// query to fetch new counts.
    /// </summary>
    protected void Page_Init() {
        this.refreshSLAInfo();
    }
    
    /// <summary>
    /// No GridView is exposed; the control shows only labels and a link.
    /// </summary>
    protected override GridView CurrentView {
        get {
            return null;
        }
    }
    
    private void refreshSLAInfo() {
        // Reading Rows[0] requires this query to return at least one row.
        DataTable SLAInfo = SqlDBManager.GetSLABatchsCount(Configuration.CurrentConnectionString, Configuration.CurrentProjectId);
        int BatchCount = Convert.ToInt32(SLAInfo.Rows[0]["SLABatchesCount"]);
        // Visibility comes from configuration alone. When it is false, lblSLAInfo keeps its markup
        // default text. The setting is tested, not Visible: during Init a container (the project
        // master's view) is not visible yet, so Visible reads false.
        bool showSLAInfo = Configuration.IsShowSLAInfo();
        // The control's own visibility follows the setting, so a hidden control skips the second
        // query.
        this.Visible = showSLAInfo;
        if (showSLAInfo) {
            SLAInfo = SqlDBManager.GetSLAExpireBatchesInfo(Configuration.CurrentConnectionString, Configuration.CurrentProjectId);
            int ExpireBatchCount = 0;
            int ElapsedExpireBatchCount = 0;
            // An empty result keeps both counts at zero, which selects the "no expired batches"
            // message.
            if ((SLAInfo.Rows.Count > 0)) {
                ExpireBatchCount = Convert.ToInt32(SLAInfo.Rows[0]["ExpireBatchCount"]);
                ElapsedExpireBatchCount = Convert.ToInt32(SLAInfo.Rows[0]["ElapsedExpireBatchCount"]);
            }
            if (((ExpireBatchCount > 0) 
                        || (ElapsedExpireBatchCount > 0))) {
                // ExpireBatchCount and ElapsedExpireBatchCount become format arguments 0 and 1 of
                // the resource string.
                this.lblSLAInfo.Text = string.Format(((string)(this.GetLocalResourceObject("MSG_SLA_EXPIRE_BATCHS_COUNT"))), ExpireBatchCount, ElapsedExpireBatchCount);
            }
            else {
                this.lblSLAInfo.Text = ((string)(this.GetLocalResourceObject("MSG_NO_SLA_EXPIRE_BATCHS")));
            }
        }
    }
}
