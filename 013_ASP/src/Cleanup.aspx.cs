/*
 * Runs the data clean-up page, where an administrator picks old data to remove by hand or stores
 * settings for automatic clean-up. Page_Load checks admin permission on every request, and on the
 * first request it fills the automatic tab from the stored CleanUp settings. A manual run builds a
 * CleanUp object, keeps it in ViewState and enables timerProgress. Each timer tick calls Process
 * once and shows the returned status until the stage reaches Complete, an exception occurs or
 * Cancel clears the ViewState entry. disableUserInput locks and unlocks the inputs to match the
 * timer.
 */
using System;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Data;
using System.Data.Sql;
using System.Data.SqlClient;
using System.Configuration;
using System.Diagnostics;

public partial class Cleanup : BasePage, IMonitoringPage
{
    /// <summary>
    /// ViewState key of the running CleanUp object; startCleanUp, processIteration and
    /// cancelProcess all share this one entry, so at most one run exists per page.
    /// </summary>
    private const string ViewStateStoreParameterName = "CleanUpStage";


    #region Global Stuff

    public void RefreshData()
    {
       
    }
 
    /// <summary>
    /// Implements IMonitoringPage
    /// </summary>
    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.CleanUp;      
        }
    }
   

    public bool IsSortable
    {
        get { return false; }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        // The value is in seconds (20 minutes), so a slow tick or info query in a partial postback
        // is not cut off at the ScriptManager default.
        this.mainScriptManager.AsyncPostBackTimeout = 1200;

        // on every request, postbacks and timer ticks included, so a clean-up runs only for an administrator
        int userId = Configuration.CurrentUserId;
        string conString = Configuration.CurrentConnectionString;
        bool hasAdmibPrivileges = SqlDBManager.HasAdminPermission(conString, userId);
        if (!hasAdmibPrivileges)
        {
            // Server.Transfer ends this page's processing, so the code below never runs for a
            // non-admin; false drops the form and query string.
            Server.Transfer("AccessDenied.aspx", false);
        }

        // On the first request the timer stays off until a run starts, and the automatic tab shows
        // the stored values.
        if (!IsPostBack)
        {
            timerProgress.Enabled = false;
            Configuration.CurrentMenuItem = "SettingsItem";
            loadSettings();
        }
    }

    protected void timerProgressBar_Tick(object sender, EventArgs e)
    {
        processIteration();
    }

    /// <summary>
    /// Reads the stored automatic settings into the controls, then applies the Run button and
    /// enabled states that depend on them.
    /// </summary>
    private void loadSettings()
    {
        chkAutomatic.Checked = CleanUp.GetIsAutomaticCleanUpEnabled();
        chkAEventLog.Checked = CleanUp.GetCleanUpEvents();
        oldDaysAEvents.DaysCount = CleanUp.GetCleanUpEventsOlderDays();
        chkAReportData.Checked = CleanUp.GetCleanUpReportData();
        oldDaysAReportData.DaysCount = CleanUp.GetCleanUpReportDataOlderDays();

        setRunBtnEnabled();
        // The handler ignores its sender and args, so passing nulls only reapplies the enabled and
        // visible states for the loaded checkbox values.
        chkAutomatic_CheckedChanged(null, null);
    }

    #endregion
   
    #region UI events

    protected void btnShowInfo_Click(object sender, EventArgs e)
    {
        // Only the "handTab" group is checked, so invalid automatic-tab fields do not block
        // showing the info.
        Validate("handTab");

        if (IsValid)
        {
            loadSuggest(); 
        }
    }

    /// <summary>
    /// Load info about records that will be removed.
    /// </summary>
    private void loadSuggest()
    {                                                
        // Rows[0] must exist; all counts and last clean-up dates shown below come from that single
        // row.
        DataTable suggestTable = SqlDBManager.GetPotentialCleanUpInfo(Configuration.CurrentConnectionString, Convert.ToInt32(oldDaysCount.DaysCount));

        // get complete batchs count   
        ApplicationServerHelper helper = new ApplicationServerHelper();
        // Only the length of this array is used, as the number of completed batches that can be
        // removed.
        int[] batchsForRemove = helper.GetBatchesForDelayedRemove();

        lblEventLogDataCount.Text = string.Format("{0}", suggestTable.Rows[0]["EventRecordsCount"]);
        lblReportDataCount.Text = string.Format("{0}", suggestTable.Rows[0]["StatisticRecordsCount"]);

        // A DBNull date shows the MSG_FAILED resource text instead of a date; the two labels below
        // follow the same rule.
        lblEventLogCleanupLastDate.Text = suggestTable.Rows[0]["EventRecordsCleanUpDate"] != DBNull.Value 
            ? string.Format("{0}", suggestTable.Rows[0]["EventRecordsCleanUpDate"])
            : GetLocalResourceString("MSG_FAILED.Text");

        lblReportDataCleanupLastDate.Text = suggestTable.Rows[0]["StatisticRecordsCleanUpDate"] != DBNull.Value
            ? string.Format("{0}", suggestTable.Rows[0]["StatisticRecordsCleanUpDate"])
            : GetLocalResourceString("MSG_FAILED.Text");
        lblCompleteBatchsCleanupLastDate.Text = suggestTable.Rows[0]["BatchsCleanUpDate"] != DBNull.Value
            ? string.Format("{0}", suggestTable.Rows[0]["BatchsCleanUpDate"])
            : GetLocalResourceString("MSG_FAILED.Text");

        lblCompleteBatchsCount.Text = batchsForRemove.Length.ToString();
    }
    
    #endregion


    #region Handcleanup

    /// <summary>
    /// Aditional validation for tab TabHandCleanup. 
    /// </summary>
    protected void chkEventLog_CheckedChanged(object sender, EventArgs e)
    {
        // The Run button state is updated first, then the hand tab is revalidated with the new
        // checkbox value.
        setRunBtnEnabled();

        Validate("handTab");
    }


    #endregion


    #region AutomaticCleanup
    
    /// <summary>
    /// Mass enable/disable of automati cleanup tab.
    /// </summary>
    protected void chkAutomatic_CheckedChanged(object sender, EventArgs e)
    {
        // Unchecking automatic disables both data-type checkboxes and hides the attention note;
        // setOldDaysEnabled then disables both day fields as well.
        chkAEventLog.Enabled = chkAutomatic.Checked;
        chkAReportData.Enabled = chkAutomatic.Checked;

        imgInfo.Visible        = chkAutomatic.Checked;
        lblAttention.Visible   = chkAutomatic.Checked;
        lblAttentionText.Visible = chkAutomatic.Checked;

        setOldDaysEnabled();
    }

    /// <summary>
    /// Enable/disable days count for appropriate clean up data type. 
    /// </summary>
    protected void chkAEventLog_CheckedChanged(object sender, EventArgs e)
    {
        Validate("automaticTab");
        setOldDaysEnabled();
    }

    /// <summary>
    /// Enable/disable days count for appropriate clean up data type. 
    /// </summary>
    protected void chkAReportData_CheckedChanged(object sender, EventArgs e)
    {
        Validate("automaticTab");
        setOldDaysEnabled();
    }

    /// <summary>
    /// Set enabled property to DaysCount controls.
    /// </summary>
    private void setOldDaysEnabled()
    {
        // Both lines apply one rule: a day field is enabled only when automatic clean-up and its
        // own checkbox are both checked, e.g. automatic on but events off leaves oldDaysAEvents
        // disabled.
        oldDaysAEvents.Enabled = chkAutomatic.Checked ? chkAEventLog.Checked : false;
        oldDaysAReportData.Enabled = chkAutomatic.Checked && chkAReportData.Checked;
    }

    #endregion


    #region CleanUp

    protected void btnRunCleanUp_Click(object sender, EventArgs e)
    {
        // Without a group name every validator on the page is checked, unlike the info button,
        // which checks only handTab.
        Validate();
        if (IsValid)
        {
            int olderDays = oldDaysCount.DaysCount;
            lblCurrentState.Text = "";
            // Get info about data that will be removed
            SqlDBManager.GetPotentialCleanUpInfo(Configuration.CurrentConnectionString, olderDays);
            
            ApplicationServerHelper helper = new ApplicationServerHelper();
            int[] batchsForRemove = helper.GetBatchesForDelayedRemove();

            // The batch count read just above is passed to CleanUp as the number of all completed
            // batches.
            startCleanUp(olderDays, chkEventLog.Checked, chkCompleteBatchs.Checked, chkReportData.Checked, batchsForRemove.Length);
        }
    }

    protected void btnCancel_Click(object sender, EventArgs e)
    {
        cancelProcess();
    }

    private void processIteration()
    {
        // The entry is null when no run was started or after Cancel; then the tick only switches
        // the timer off.
        if (this.ViewState[ViewStateStoreParameterName] != null)
        {
            try
            {
                CleanUp cleanUpProc = (CleanUp)this.ViewState[ViewStateStoreParameterName];
                // Process advances the run by one step and returns the status text; writing the
                // object back lets the next tick's ViewState carry the new stage.
                lblCurrentState.Text = cleanUpProc.Process();
                this.ViewState[ViewStateStoreParameterName] = cleanUpProc;

                // On completion the status becomes the completion message, the timer stops, input
                // is unlocked and the errors collected by the run are shown.
                if (cleanUpProc.Stage == CleanUp.CleanUpStageType.Complete)
                {
                    lblCurrentState.Text = GetLocalResourceString("COMPLETE_MSG.Text");
                    timerProgress.Enabled = false;
                    disableUserInput(false);
                    lblErrorValue.Text = Utility.CreateHTMLExceptionDescription(cleanUpProc.Errors);
                }
            }
            catch (Exception ex)
            {
                // Any failure stops the timer and unlocks input, but the ViewState entry is left
                // in place.
                lblErrorValue.Text = Utility.CreateHTMLExceptionDescription(ex);
                timerProgress.Enabled = false;
                disableUserInput(false);
            }
        }
        else
        {
            timerProgress.Enabled = false;
        }
    }

    private void cancelProcess()
    {
        // Clearing the entry means any later tick finds null and only disables the timer.
        this.ViewState[ViewStateStoreParameterName] = null;
        timerProgress.Enabled = false;
        lblCurrentState.Text = GetLocalResourceString("CANCEL_MSG.Text");
        disableUserInput(false);
    }

    protected void UpdateProgress_Load(object sender, EventArgs e)
    {
        // A control's Load runs before postback event handlers, so this clears the old error and
        // any error set by this request's tick still shows.
        lblErrorValue.Text = "";
    }

    private void startCleanUp(int _olderDays, bool _isClearEvents, bool _isClearCompleteBatchs, bool _isClearReportData, int _allCompletedBatchs)
    {
        // Inputs are locked before the timer starts; the first Process call happens on the first
        // tick, not here.
        disableUserInput(true);
        CleanUp cleanUp = new CleanUp(_olderDays, _isClearEvents, _isClearCompleteBatchs, _isClearReportData, _allCompletedBatchs);
        this.ViewState[ViewStateStoreParameterName] = cleanUp;
        timerProgress.Enabled = true;
        
    }

    /// <summary>
    /// true hides Run and shows Cancel; false does the reverse and unlocks the automatic panel.
    /// btnRun.Enabled is not touched, so setRunBtnEnabled's state is kept.
    /// </summary>
    private void disableUserInput(bool disabled)
    {
        oldDaysCount.Enabled = !disabled;
        btnShowInfo.Enabled = !disabled;
        btnRun.Visible = !disabled;
        btnCancel.Visible = disabled;
        chkCompleteBatchs.Enabled = !disabled;
        chkEventLog.Enabled = !disabled;
        chkReportData.Enabled = !disabled;
        pnlAutoCleanUp.Enabled = !disabled;
    }


    #endregion

    protected void btnStore_Click(object sender, EventArgs e)
    {
        Validate("automaticTab");

        if (IsValid)
        {
            // With automatic off, only the enabled flag is saved and the stored event and report
            // settings keep their old values; an unchecked type also keeps its old days count.
            if (chkAutomatic.Checked)
            {
                CleanUp.SaveIsAutomaticCleanUpEnabled(true);

                if (chkAEventLog.Checked)
                {
                    CleanUp.SaveCleanUpEvents(true);
                    CleanUp.SaveCleanUpEventsOlderDays(oldDaysAEvents.DaysCount);
                }
                else
                {
                    CleanUp.SaveCleanUpEvents(false);
                }

                if (chkAReportData.Checked)
                {
                    CleanUp.SaveCleanUpReportData(true);
                    CleanUp.SaveCleanUpReportDataOlderDays(oldDaysAReportData.DaysCount);
                }
                else
                {
                    CleanUp.SaveCleanUpReportData(false);
                }
            }
            else
            {
                CleanUp.SaveIsAutomaticCleanUpEnabled(false);
            }
        }
    }

    protected void chkCompleteBatchs_CheckedChanged(object sender, EventArgs e)
    {
        setRunBtnEnabled();
    }

    protected void chkReportData_CheckedChanged(object sender, EventArgs e)
    {
        setRunBtnEnabled();
    }

    private void setRunBtnEnabled()
    {
        // Run is enabled when at least one of the three data types is checked, e.g. only batches
        // checked still enables it.
        btnRun.Enabled = chkEventLog.Checked || chkCompleteBatchs.Checked || chkReportData.Checked;
    }
    
}
