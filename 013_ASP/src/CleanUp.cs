/*
 * Runs a database clean-up one small step per call and keeps every bit of progress in its own
 * fields, so a caller can keep the object between calls and repeat Process until Stage becomes
 * Complete. The stages run in the order DeleteBatchs, DeleteEvents, DeleteReportData, then
 * Complete, and getNextStageForStage picks each next stage. Each stage skips itself when its flag
 * is off or there is no data to remove. Phase alternates each step between Show, which returns a
 * progress message, and Work, which deletes one day or one batch. The static members read and save
 * the clean-up settings.
 */
using System;
using System.Collections.Generic;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Data;


[Serializable]
public class CleanUp
{
    /// <summary>
    /// Numeric values do not follow run order: a new instance starts at DeleteBatchs, and
    /// getNextStageForStage moves it to DeleteEvents, then DeleteReportData, then Complete.
    /// </summary>
    public enum CleanUpStageType
    {
        DeleteEvents = 0,
        DeleteBatchs = 1,
        DeleteReportData = 2,
        Complete = 3
    }

    /// <summary>
    /// Show returns a message describing the coming work without doing it; the next call, in Work,
    /// performs the work, so each day or batch takes two Process calls.
    /// </summary>
    public enum PhaseType
    {
        Show = 0,
        Work = 1
    }

    /// <summary>
    /// Once the fourth error is recorded, addError returns true and the run is sent to Complete.
    /// </summary>
    private const int MaxErrorsCount = 4;

    /// <summary>
    /// Cut-off day for the day-by-day loops; the parameterized constructor replaces it with now
    /// minus olderDays.
    /// </summary>
    private DateTime date = DateTime.Now;
    private int olderDays;

    private bool isClearEvents;
    private bool isClearCompleteBatchs;
    private bool isClearReportData;
    
    private PhaseType phase = PhaseType.Show;
    private CleanUpStageType stage = CleanUpStageType.DeleteBatchs;

    /// <summary>
    /// Id of the open history record for the current section; zero means none is open, which stops
    /// it being closed twice.
    /// </summary>
    private int cleanUpHistoryId;
    /// <summary>
    /// Day being cleaned in the event or report-data loop; null means that loop has not started, so
    /// the next call reads its start date from the database.
    /// </summary>
    private DateTime? currentDate = null;

    /// <summary>
    /// Ids are added before each deletion attempt, so a batch that failed is still skipped by
    /// getNextDeleteBatchId, and Count+1 numbers the progress message.
    /// </summary>
    private List<int> deletedBatchs = new List<int>();

    private List<string> errors = new List<string>();

    /// <summary>
    /// Zero means no batch is chosen yet; deleteBatchs picks one in Show and deletes it in Work.
    /// </summary>
    private int currentBatchId;
    private int allCompletedBatchs;

    public CleanUp()
    {
        
    }

    /// <summary>
    /// The cut-off date is fixed here at construction, so a run that lasts past midnight still
    /// keeps the same last day.
    /// </summary>
    public CleanUp (   
        int _olderDays,
        bool _isClearEvents, 
        bool _isClearCompleteBatchs,
        bool _isClearReportData,
        int _allCompletedBatchs)
    {
        this.isClearEvents = _isClearEvents;
        this.isClearCompleteBatchs = _isClearCompleteBatchs;
        this.isClearReportData = _isClearReportData;
        
        this.olderDays = _olderDays;
        this.allCompletedBatchs = _allCompletedBatchs;
        this.date = DateTime.Now.AddDays(-this.olderDays);
    }


    #region Output information

    public int OlderDays { get { return this.olderDays; } set { this.olderDays = value; } }
    public bool IsClearEvents { get { return this.isClearEvents; } set { this.isClearEvents = value; } }
    public bool IsClearCompleteBatchs { get { return this.isClearCompleteBatchs; } set { this.isClearCompleteBatchs = value; } }
    public bool IsClearReportData { get { return this.isClearReportData; } set { this.isClearReportData = value; } }
    public DateTime Date { get { return this.date; } set { this.date = value; } }
    public CleanUpStageType Stage { get { return this.stage; } set { this.stage = value; } }
    public PhaseType Phase { get { return this.phase; } set { this.phase = value; } }
    public DateTime? CurrentDate { get { return this.currentDate; } set { this.currentDate = value; } }
    public List<int> DeletedBatchs { get { return this.deletedBatchs; } set { this.deletedBatchs = value; } }
    public List<string> Errors { get { return this.errors; } set { this.errors = value; } }
    public int CurrentBatchId { get { return this.currentBatchId; } set { this.currentBatchId = value; } }
    public int AllCompletedBatchs { get { return this.allCompletedBatchs; } set { this.allCompletedBatchs = value; } }
    #endregion

    /// <summary>
    /// When isOverflowErrors is true the result is Complete whatever the stage, ending the run.
    /// Otherwise the switch reads the stage field, so callers assign the result back to it.
    /// </summary>
    private CleanUpStageType getNextStageForStage(CleanUpStageType currentStage, bool isOverflowErrors)
    {
        CleanUpStageType stage = CleanUpStageType.Complete;
        if (isOverflowErrors)
        {
            return stage;
        }

        switch (this.stage)
        {
            case CleanUpStageType.DeleteEvents:
                return CleanUpStageType.DeleteReportData;

            case CleanUpStageType.DeleteBatchs:
                return CleanUpStageType.DeleteEvents;         

            case CleanUpStageType.DeleteReportData:
            case CleanUpStageType.Complete:
                stage = CleanUpStageType.Complete;
                break;
        }
        return stage;
    }

    /// <summary>
    /// Runs one step of the current stage and returns the text to show, which may be empty when a
    /// step only advances state; once Stage is Complete it does nothing and returns an empty
    /// string.
    /// </summary>
    public string Process()
    {
        string result = "";
        switch (this.stage)
        {
            case CleanUpStageType.DeleteEvents:
                result = deleteEvents();
                break;

            case CleanUpStageType.DeleteBatchs:
                result = deleteBatchs();
                break;

            case CleanUpStageType.DeleteReportData:
                result = deleteReportData();
                break;

            case CleanUpStageType.Complete:
                break;
        }
        return result;
    }


    /// <summary>
    /// On the first call, reads the oldest event date, opens a history record and starts the loop
    /// there. Later calls alternate between a Show message for currentDate and a Work step that
    /// cleans that day. Example with the cut-off on the 10th and a start on the 8th: after cleaning
    /// the 8th the gap is 2 days, so it moves to the 9th; after the 9th the gap is 1, so it moves
    /// to the 10th; after the 10th the gap is 0, so the loop ends. That is three days and six
    /// calls.
    /// </summary>
    private string deleteEvents()
    {
        string messageText = "";
        DataTable dt;
        if (!currentDate.HasValue)
        {
            if (!isClearEvents)
            {
                stage = getNextStageForStage(stage, false);
                phase = PhaseType.Show;
                return messageText;
            }

            // go to start
            dt = SqlDBManager.GetPotentialCleanUpInfo(Configuration.CurrentConnectionString, olderDays);
            // Without a start date there is nothing to clean, so the stage is skipped and no
            // history record is opened.
            if (dt.Rows[0]["EventRecordsStartDate"] == null || dt.Rows[0]["EventRecordsStartDate"] == DBNull.Value)
            {
                stage = getNextStageForStage(stage, false);
                phase = PhaseType.Show;
                return messageText;
            }

            currentDate = (DateTime)dt.Rows[0]["EventRecordsStartDate"];

            cleanUpHistoryId = SqlDBManager.AddCleanUpHistory(Configuration.CurrentConnectionString, 1);
        }

        if (phase == PhaseType.Show)
        {
            phase = PhaseType.Work;
            return string.Format(ResourceHelper.LoadResString("CLEANUP_MSG_EVENTLOG_DATE_DELETE"), currentDate.GetValueOrDefault().ToShortDateString());
        }

        bool isOverflowErrors = false;
        try
        {
            SqlDBManager.EventLogCleanUp(Configuration.CurrentConnectionString, currentDate.Value);
        }
        catch (Exception e)
        {
            // The database error is added to the localized message, and the loop keeps going to
            // later days unless the limit is reached.
            isOverflowErrors = addError(string.Format("{0} {1}", string.Format(ResourceHelper.LoadResString("CLEANUP_ERRMSG_EVENTLOG_DATE_DELETE"), currentDate.GetValueOrDefault().ToShortDateString()), e.Message));
            if (isOverflowErrors)
            {
                stage = CleanUpStageType.Complete;
            }
        }

        // A positive day gap means later days remain; each one gets its own Show/Work pair.
        if (date.Date.Subtract(currentDate.Value.Date).Days > 0)
        {
            currentDate = currentDate.Value.AddDays(1);
            phase = PhaseType.Show;
            return "";
        }
        else
        {
            // Closes the history record before the stage changes, so a later section can open its
            // own.
            if (cleanUpHistoryId != 0)
            {
                SqlDBManager.CompleteCleanUpHistory(Configuration.CurrentConnectionString, cleanUpHistoryId, "");
                cleanUpHistoryId = 0;
            }
            
            stage = getNextStageForStage(stage, isOverflowErrors);
            currentDate = null;
            phase = PhaseType.Show;
            return messageText;
        }
    }

    /// <summary>
    /// Each Show step chooses the next batch not yet tried and reports progress as position over
    /// allCompletedBatchs, for example "(3/7)" when two are already handled. The Work step deletes
    /// that batch through the application server. When no batch is left, it closes the history
    /// record and moves on to events.
    /// </summary>
    private string deleteBatchs()
    {
        string messageText = "";
        string batchName = "";

        if (!isClearCompleteBatchs)
        {
            stage = getNextStageForStage(stage, false);
            phase = PhaseType.Show;
            return messageText; 
        }

        if (currentBatchId == 0)
        {
            currentBatchId = getNextDeleteBatchId(this.date, out batchName);

            if (currentBatchId != 0)
            {
                phase = PhaseType.Work;
                // A history record is opened only before the first batch, so one record covers all
                // the batches in this run.
                if (deletedBatchs.Count == 0)
                {
                    cleanUpHistoryId = SqlDBManager.AddCleanUpHistory(Configuration.CurrentConnectionString, 3);
                }
                return string.Format("{0} ({1}/{2})",
                    string.Format(ResourceHelper.LoadResString("CLEANUP_MSG_BATCH_DELETE"), batchName),
                    deletedBatchs.Count + 1,
                    this.allCompletedBatchs);
            }


            if (cleanUpHistoryId != 0)
            {
                SqlDBManager.CompleteCleanUpHistory(Configuration.CurrentConnectionString, cleanUpHistoryId, "");
                cleanUpHistoryId = 0;
            }

            stage = getNextStageForStage(stage, false);
            phase = PhaseType.Show;
            return string.Format(ResourceHelper.LoadResString("CLEANUP_MSG_BATCH_DELETE_COMPLETED"));
        }

        // Adding the id first keeps a batch that fails from being chosen again, which could
        // otherwise loop forever on the same id.
        deletedBatchs.Add(currentBatchId);
        bool isOverflowErrors = false;
        try
        {
            ApplicationServerHelper serverHelper = new ApplicationServerHelper();
            serverHelper.DeleteBatch(currentBatchId);
        }
        catch (System.Web.Services.Protocols.SoapException err)
        {
            // A SoapException supplies its detail text to the message; any other exception passes
            // an empty third argument.
            isOverflowErrors = addError(string.Format(ResourceHelper.LoadResString("CLEANUP_ERRMSG_BATCH_DELETE"), currentBatchId,
                Utility.CreateHTMLExceptionDescription(err), err.Detail.InnerText));
        }
        catch (Exception err)
        {
            isOverflowErrors = addError(string.Format(ResourceHelper.LoadResString("CLEANUP_ERRMSG_BATCH_DELETE"), currentBatchId,
                Utility.CreateHTMLExceptionDescription(err), ""));
        }

        messageText = ResourceHelper.LoadResString("CLEANUP_MSG_BATCH_DELETE_COMPLETED");

        // Below the error limit, the stage stays at DeleteBatchs so the next call picks another
        // batch.
        if (isOverflowErrors)
        {
            stage = getNextStageForStage(stage, isOverflowErrors);
        }

        currentBatchId = 0;
        phase = PhaseType.Show;
        return messageText;
    }

    /// <summary>
    /// Returns the first id from the server's delayed-remove list not already in deletedBatchs,
    /// along with its name, or 0 with an empty name when every id has been tried or the list is
    /// empty.
    /// </summary>
    private int getNextDeleteBatchId(DateTime date, out string name)
    {
        name = "";
        ApplicationServerHelper serverHelper = new ApplicationServerHelper();
        int[] ids = serverHelper.GetBatchesForDelayedRemove();

        foreach (int id in ids)
        {
            if (deletedBatchs.Exists(delegate(int nextId) { return id == nextId; }) == false)
            {
                name = SqlDBManager.GetBatchName(id, Configuration.CurrentConnectionString);
                return id; 
            }
        }

        return 0;
    }

    /// <summary>
    /// Uses the same day-by-day Show/Work loop as deleteEvents, but on report data from its own
    /// start date. Here reaching the error limit is passed to getNextStageForStage only when the
    /// last day is done, so the remaining days are still attempted.
    /// </summary>
    private string deleteReportData()
    {
        string messageText = "";
        DataTable dt;

        if (!currentDate.HasValue)
        {

            if (!isClearReportData)
            {
                stage = getNextStageForStage(stage, false);
                phase = PhaseType.Show;
                return messageText;
            }

            dt = SqlDBManager.GetPotentialCleanUpInfo(Configuration.CurrentConnectionString, olderDays);
            if (dt.Rows[0]["StatisticRecordsStartDate"] == null || dt.Rows[0]["StatisticRecordsStartDate"] == DBNull.Value)
            {
                stage = getNextStageForStage(stage, false);
                phase = PhaseType.Show;
                return messageText;
            }
            currentDate = (DateTime)dt.Rows[0]["StatisticRecordsStartDate"];

            cleanUpHistoryId = SqlDBManager.AddCleanUpHistory(Configuration.CurrentConnectionString, 2);
        }

        if (phase == PhaseType.Show)
        {
            phase = PhaseType.Work;
            return string.Format(ResourceHelper.LoadResString("CLEANUP_MSG_REPORT_DATA_DELETE"), 
                currentDate.GetValueOrDefault().ToShortDateString());
        }
     
	    bool isOverflowErrors = false;
        try
        {
            SqlDBManager.ReportDataOneDayCleanUp(Configuration.CurrentConnectionString, currentDate.Value);
        }
        catch (Exception e)
        {
            isOverflowErrors = addError(string.Format(ResourceHelper.LoadResString("CLEANUP_ERRMSG_REPORT_DATA_DELETE"), 
                currentDate.GetValueOrDefault().ToShortDateString(), e.Message));
        }

        if (date.Date.Subtract(currentDate.Value.Date).Days > 0)
        {
            currentDate = currentDate.Value.AddDays(1);
            phase = PhaseType.Show;
            return "";
        }
        else
        {
            if (cleanUpHistoryId != 0)
            {
                SqlDBManager.CompleteCleanUpHistory(Configuration.CurrentConnectionString, cleanUpHistoryId, "");
                cleanUpHistoryId = 0;
            }

            stage = getNextStageForStage(stage, isOverflowErrors);
            currentDate = null;
            phase = PhaseType.Show;
            return messageText;
        }
    }

    /// <summary>
    /// Records the error and reports whether the limit has been reached, for example true on the
    /// fourth error.
    /// </summary>
    private bool addError(string errorText)
    {
        errors.Add(errorText);
        return (errors.Count >= MaxErrorsCount);
    }

    #region Static members

    /// <summary>
    /// An empty or missing value gives the default. Only a stored 1 reads as true, so values such
    /// as 2 read as false, and text that does not parse fails the assertion.
    /// </summary>
    private static bool getCleanUpSettingOrDefault(string settingMame, bool defaultValue)
    {
        int result = defaultValue ? 1 : 0;
        string dbValue = SqlDBManager.GetUserSetting(Configuration.CurrentConnectionString, -1, settingMame);

        if (string.IsNullOrEmpty(dbValue))
        {
            return defaultValue;
        }

        Utility.Assert(int.TryParse(dbValue, out result), "MSG_INVALID_SETTING_TYPE");

        return result == 1;
    }

    /// <summary>
    /// Returns the default when the setting is empty, and otherwise requires a value that parses as
    /// an integer.
    /// </summary>
    private static int getCleanUpSettingOrDefault(string settingMame, int defaultValue)
    {
        int result = defaultValue;
        string dbValue = SqlDBManager.GetUserSetting(Configuration.CurrentConnectionString, -1, settingMame);

        if (string.IsNullOrEmpty(dbValue))
        {
            return defaultValue;
        }

        Utility.Assert(int.TryParse(dbValue, out result), "MSG_INVALID_SETTING_TYPE");

        return result;
    }

    public static bool GetIsAutomaticCleanUpEnabled()
    {
        return getCleanUpSettingOrDefault("IsAutomaticCleanUpEnabled", true);
    }

    public static bool GetCleanUpEvents()
    {
        return getCleanUpSettingOrDefault("IsCleanUpEvents", true);
    }

    public static bool GetCleanUpReportData()
    {
        return getCleanUpSettingOrDefault("IsCleanUpReportData", true);
    }

    /// <summary>
    /// Defaults to 14 days when no value has been saved.
    /// </summary>
    public static int GetCleanUpEventsOlderDays()
    {
        return getCleanUpSettingOrDefault("CleanUpEventsOlderDays", 14);
    }

    /// <summary>
    /// Defaults to 180 days when no value has been saved.
    /// </summary>
    public static int GetCleanUpReportDataOlderDays()
    {
        return getCleanUpSettingOrDefault("CleanUpReportDataOlderDays", 180);
    }

    /// <summary>
    /// Booleans are stored as "0" or "1", the form the bool reader turns back into true only for 1.
    /// </summary>
    public static void SaveIsAutomaticCleanUpEnabled(bool value)
    {
        SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString,
            -1,
            "IsAutomaticCleanUpEnabled", (value == false ? "0" : "1"));
    }

    public static void SaveCleanUpEvents(bool value)
    {
        SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString,
            -1,
            "IsCleanUpEvents", (value == false ? "0" : "1"));
    }

    public static void SaveCleanUpReportData(bool value)
    {
        SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString,
            -1,
            "IsCleanUpReportData", (value == false ? "0" : "1"));
    }

    /// <summary>
    /// Day counts are stored as decimal text so the int reader can parse them back.
    /// </summary>
    public static void SaveCleanUpEventsOlderDays(int value)
    {
        SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString,
            -1,
            "CleanUpEventsOlderDays", value.ToString());
    }

    public static void SaveCleanUpReportDataOlderDays(int value)
    {
        SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString,
            -1,
            "CleanUpReportDataOlderDays", value.ToString());
    }
    #endregion

}
