/*
 * Loads the stored settings of one report filter and turns them into a localized summary line. The
 * constructor records the filter id, whether the filter is temporary and its filter type, then
 * reads each setting that type uses into a table keyed by setting type. Temporary filters take
 * their values from session entries; saved filters take them from SqlDBManager.GetFilterSetting.
 * GetFilterSettingValue reads that table. GetFilterDescription picks a per-type builder, which
 * gathers the non-empty settings, renders each through addParameterToDescription (turning ids into
 * names through SqlDBManager and ResourceHelper lookups) and puts a header in front. The
 * filter-type switches in loadFilterSettings and GetFilterDescription, and the session-name
 * switch, have to agree for a setting to be both loaded and described.
 */
using System;
using System.Collections;
using System.Text;
using System.Data.Common;


#region FilterHelper class

/// <summary>
/// Each instance reads its settings once, when it is built, so later changes to the session or the
/// stored filter do not show up in an existing instance.
/// </summary>
public class FilterHelper
{
    #region Const
    /// <summary>
    /// Placed between rendered parameters and between the stage names of a StageIds list; event
    /// type names are joined with a bare comma instead.
    /// </summary>
    private const string DescriptionSeparator = ", ";
    #endregion

    #region Fields
    /// <summary>
    /// Passed to SqlDBManager.GetFilterSetting for saved filters; ignored when _isTemporary is
    /// true, because those values come from the session.
    /// </summary>
    private int _filterId;
    /// <summary>
    /// Chooses where getSettingValue reads every value from: the session when true, the filter
    /// settings store when false.
    /// </summary>
    private bool _isTemporary;
    /// <summary>
    /// Decides which settings loadFilterSettings fetches and which description builder
    /// GetFilterDescription runs.
    /// </summary>
    private SqlDBManager.FilterType _filterType;
    /// <summary>
    /// Maps a FilterSettingType to the string loaded for it. It holds only the keys that
    /// loadFilterSettings adds for _filterType, and holds an empty string (or "0" for
    /// ProjectAssociate) where nothing was stored.
    /// </summary>
    private Hashtable _filterSettings;
    #endregion

    #region Constructors
    /// <summary>
    /// The three fields must be set before loadFilterSettings runs, because it reads all of them,
    /// and the table must exist before the loads add to it. Building an instance makes one
    /// GetSessionValue or GetFilterSetting call per setting of the filter type.
    /// </summary>
    public FilterHelper(int filterId, bool isTemporaryFilter, SqlDBManager.FilterType filterType)
    {
        _filterId = filterId;
        _isTemporary = isTemporaryFilter;
        _filterType = filterType;
        
        _filterSettings = new Hashtable();

        loadFilterSettings();
    }
    #endregion

    #region Public methods
    /// <summary>
    /// Returns the loaded value for settingType. A type that loadFilterSettings did not add for
    /// this filter type is missing from the Hashtable, so the indexer gives null and the cast
    /// passes null on; callers get null, not an exception. Date values come back already converted
    /// by Utility.ConvertDateFromSqlFormat.
    /// </summary>
    public string GetFilterSettingValue(SqlDBManager.FilterSettingType settingType)
    {
        return (string)_filterSettings[settingType];
    }

    /// <summary>
    /// Sends each filter type to its builder. Types that load the same settings share one builder;
    /// for example, BatchesPerUserFilter and TaskPerUserFilter both describe Operator, StartDate
    /// and FinishDate. A type with no case here yields an empty string, not the not-used message.
    /// </summary>
    public string GetFilterDescription()
    {
        switch(_filterType)
        {
            case SqlDBManager.FilterType.BatchFilter:
                return getBatchFilterDescription();

            case SqlDBManager.FilterType.TaskFilter:
                return getTaskFilterDescription();

            case SqlDBManager.FilterType.SessionFilter:
                return getSessionFilterDescription();

            case SqlDBManager.FilterType.BatchesPerUserFilter:
            case SqlDBManager.FilterType.TaskPerUserFilter:
                return getDateUserFilterDescription();

            // Event log descriptions have no not-used fallback; see getEventLogFilterDescription.
            case SqlDBManager.FilterType.EventLogFilter:
                return getEventLogFilterDescription();
            case SqlDBManager.FilterType.DeletedDocsPerStageFilter:
            case SqlDBManager.FilterType.DeletedXMLPerStageFilter:
            case SqlDBManager.FilterType.DeletedTiffPerStageFilter:
                return getDateFilterDescription();
            case SqlDBManager.FilterType.ErrorLogFilter:
                return getErrorLogFilterDescription();
            case SqlDBManager.FilterType.FullScanningFilter:
            case SqlDBManager.FilterType.FullQCingFilter:
                return getFullScannersFilterDescription();
            case SqlDBManager.FilterType.FrontOfficeOperatorsPerfomanceReportFilter:
                return getSLABatchsFilterDescription();
            default:
                return String.Empty;
        }
    }
    #endregion

    #region Private methods
    /// <summary>
    /// Overload whose fallback is the empty string, which every description builder treats as an
    /// unset parameter.
    /// </summary>
    private string getSettingValue(SqlDBManager.FilterSettingType settingType)
    {
        return getSettingValue(settingType, string.Empty);
    }
    /// <summary>
    /// Reads one raw value for the current filter and replaces null or empty results with
    /// defaultValue. With a non-null default, callers never get null from here.
    /// </summary>
    private string getSettingValue(SqlDBManager.FilterSettingType settingType, string defaultValue)
    {
        // The session key is worked out for saved filters too, so any setting type passed here
        // must be known to getTempFilterSettingName, even when the value is then read through
        // SqlDBManager.
        string sessionName = getTempFilterSettingName(settingType);
        // Temporary filters read the session entry named for the setting; saved filters ask
        // SqlDBManager for the value stored under _filterId and this setting type on the current
        // connection.
        string settingValue = _isTemporary ?
            Configuration.GetSessionValue(sessionName) :
            SqlDBManager.GetFilterSetting(Configuration.CurrentConnectionString,_filterId, settingType);
        if (!string.IsNullOrEmpty(settingValue)) 
        {
            return settingValue;
        }
        else
        {
            return defaultValue;
        }
    }

    /// <summary>
    /// Fills _filterSettings with the settings that the builder for the current filter type reads.
    /// Within each case the keys are distinct, and Hashtable.Add throws ArgumentException on a
    /// repeated key, so this runs once per instance, on the freshly created table.
    /// </summary>
    private void loadFilterSettings()
    {
        switch(_filterType)
        {
            case SqlDBManager.FilterType.BatchFilter:
                _filterSettings.Add(SqlDBManager.FilterSettingType.BatchType, 
                    getSettingValue(SqlDBManager.FilterSettingType.BatchType));
                _filterSettings.Add(SqlDBManager.FilterSettingType.Stage, 
                    getSettingValue(SqlDBManager.FilterSettingType.Stage));
                // Dates are converted from their stored SQL form at load time, so callers of
                // GetFilterSettingValue and the description text both see the converted form.
                _filterSettings.Add(SqlDBManager.FilterSettingType.StartDate, 
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.StartDate)));
                _filterSettings.Add(SqlDBManager.FilterSettingType.FinishDate, 
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.FinishDate)));
                _filterSettings.Add(SqlDBManager.FilterSettingType.Priority, 
                    getSettingValue(SqlDBManager.FilterSettingType.Priority));
                _filterSettings.Add(SqlDBManager.FilterSettingType.BatchName,
                    getSettingValue(SqlDBManager.FilterSettingType.BatchName));
                _filterSettings.Add(SqlDBManager.FilterSettingType.FOOperatorId,
                    getSettingValue(SqlDBManager.FilterSettingType.FOOperatorId));
                break;
            case SqlDBManager.FilterType.TaskFilter:
                _filterSettings.Add(SqlDBManager.FilterSettingType.Operator, 
                    getSettingValue(SqlDBManager.FilterSettingType.Operator));
                // For task filters the Stage key may hold several ids; getTaskFilterDescription
                // renders this value as a StageIds list, not as a single stage.
                _filterSettings.Add(SqlDBManager.FilterSettingType.Stage, 
                    getSettingValue(SqlDBManager.FilterSettingType.Stage));
                _filterSettings.Add(SqlDBManager.FilterSettingType.Priority, 
                    getSettingValue(SqlDBManager.FilterSettingType.Priority));
                _filterSettings.Add(SqlDBManager.FilterSettingType.TaskState, 
                    getSettingValue(SqlDBManager.FilterSettingType.TaskState));
                _filterSettings.Add(SqlDBManager.FilterSettingType.BatchId, 
                    getSettingValue(SqlDBManager.FilterSettingType.BatchId));
                break;

            case SqlDBManager.FilterType.SessionFilter:
                _filterSettings.Add(SqlDBManager.FilterSettingType.Operator, 
                    getSettingValue(SqlDBManager.FilterSettingType.Operator));
                _filterSettings.Add(SqlDBManager.FilterSettingType.Workstation, 
                    getSettingValue(SqlDBManager.FilterSettingType.Workstation));
                _filterSettings.Add(SqlDBManager.FilterSettingType.Role, 
                    getSettingValue(SqlDBManager.FilterSettingType.Role));
                _filterSettings.Add(SqlDBManager.FilterSettingType.BatchType, 
                    getSettingValue(SqlDBManager.FilterSettingType.BatchType));
                _filterSettings.Add(SqlDBManager.FilterSettingType.Stage, 
                    getSettingValue(SqlDBManager.FilterSettingType.Stage));
                break;

            case SqlDBManager.FilterType.BatchesPerUserFilter:
            case SqlDBManager.FilterType.TaskPerUserFilter:
                _filterSettings.Add(SqlDBManager.FilterSettingType.Operator, 
                    getSettingValue(SqlDBManager.FilterSettingType.Operator));
                _filterSettings.Add(SqlDBManager.FilterSettingType.StartDate, 
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.StartDate)));
                _filterSettings.Add(SqlDBManager.FilterSettingType.FinishDate, 
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.FinishDate)));
                 break;

            case SqlDBManager.FilterType.EventLogFilter:
                _filterSettings.Add(SqlDBManager.FilterSettingType.EventType, 
                    getSettingValue(SqlDBManager.FilterSettingType.EventType));
                _filterSettings.Add(SqlDBManager.FilterSettingType.Operator, 
                    getSettingValue(SqlDBManager.FilterSettingType.Operator));
                _filterSettings.Add(SqlDBManager.FilterSettingType.Role, 
                    getSettingValue(SqlDBManager.FilterSettingType.Role));
                 _filterSettings.Add(SqlDBManager.FilterSettingType.StartDate, 
                     Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.StartDate)));
                _filterSettings.Add(SqlDBManager.FilterSettingType.FinishDate, 
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.FinishDate)));
                // ProjectAssociate falls back to "0", not to empty, so this entry is never empty
                // and always reaches the description.
                _filterSettings.Add(SqlDBManager.FilterSettingType.ProjectAssociate,
                    getSettingValue(SqlDBManager.FilterSettingType.ProjectAssociate, "0"));
                _filterSettings.Add(SqlDBManager.FilterSettingType.BatchId,
                    getSettingValue(SqlDBManager.FilterSettingType.BatchId));
                _filterSettings.Add(SqlDBManager.FilterSettingType.DocumentId,
                    getSettingValue(SqlDBManager.FilterSettingType.DocumentId));
                break;
            case SqlDBManager.FilterType.DeletedDocsPerStageFilter:
            case SqlDBManager.FilterType.DeletedXMLPerStageFilter:
            case SqlDBManager.FilterType.DeletedTiffPerStageFilter:
                _filterSettings.Add(SqlDBManager.FilterSettingType.StartDate,
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.StartDate)));
                _filterSettings.Add(SqlDBManager.FilterSettingType.FinishDate,
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.FinishDate)));
                break;

            case SqlDBManager.FilterType.ErrorLogFilter:
                _filterSettings.Add(SqlDBManager.FilterSettingType.Role,
                    getSettingValue(SqlDBManager.FilterSettingType.Role));
                _filterSettings.Add(SqlDBManager.FilterSettingType.StartDate,
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.StartDate)));
                _filterSettings.Add(SqlDBManager.FilterSettingType.FinishDate,
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.FinishDate)));
                // Same "0" fallback as in the event log case, so error log descriptions always
                // include the project-associate text.
                _filterSettings.Add(SqlDBManager.FilterSettingType.ProjectAssociate,
                    getSettingValue(SqlDBManager.FilterSettingType.ProjectAssociate,"0"));
                _filterSettings.Add(SqlDBManager.FilterSettingType.ErrorDescription,
                    getSettingValue(SqlDBManager.FilterSettingType.ErrorDescription));
                break;
            case SqlDBManager.FilterType.FullScanningFilter:
            case SqlDBManager.FilterType.FullQCingFilter:
                _filterSettings.Add(SqlDBManager.FilterSettingType.Operator,
                    getSettingValue(SqlDBManager.FilterSettingType.Operator));
                _filterSettings.Add(SqlDBManager.FilterSettingType.StartDate,
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.StartDate)));
                _filterSettings.Add(SqlDBManager.FilterSettingType.FinishDate,
                    Utility.ConvertDateFromSqlFormat(getSettingValue(SqlDBManager.FilterSettingType.FinishDate)));
                _filterSettings.Add(SqlDBManager.FilterSettingType.BatchType,
                    getSettingValue(SqlDBManager.FilterSettingType.BatchType));
                break;
            // Loads only the three settings that getSLABatchsFilterDescription reads.
            case SqlDBManager.FilterType.FrontOfficeOperatorsPerfomanceReportFilter:
                _filterSettings.Add(SqlDBManager.FilterSettingType.BatchType, 
                    getSettingValue(SqlDBManager.FilterSettingType.BatchType));
                _filterSettings.Add(SqlDBManager.FilterSettingType.Stage,
                    getSettingValue(SqlDBManager.FilterSettingType.Stage));
                _filterSettings.Add(SqlDBManager.FilterSettingType.BatchName,
                    getSettingValue(SqlDBManager.FilterSettingType.BatchName));
                break;
            // Unknown filter types leave the table empty, so every GetFilterSettingValue call then
            // returns null.
            default:
                break;
        }
    }

    /// <summary>
    /// Maps a setting type to the session key that holds its value for temporary filters. StageIds
    /// has no entry here, so it is never loaded through getSettingValue; it is used only as a
    /// rendering type in addParameterToDescription.
    /// </summary>
    private string getTempFilterSettingName(SqlDBManager.FilterSettingType settingType)
    {
        switch(settingType)
        {
            case SqlDBManager.FilterSettingType.BatchType:
                return "TempFilterBatchTypeId";
		    case SqlDBManager.FilterSettingType.Operator:
			    return "TempFilterUserId";
		    case SqlDBManager.FilterSettingType.StartDate:
			    return "TempFilterStartDate";
		    case SqlDBManager.FilterSettingType.FinishDate:
			    return "TempFilterFinishDate";
		    case SqlDBManager.FilterSettingType.Stage:
			    return "TempFilterStageType";
		    case SqlDBManager.FilterSettingType.Role:
			    return "TempFilterRoleType";
		    case SqlDBManager.FilterSettingType.Workstation:
			    return "TempFilterStationType";
		    case SqlDBManager.FilterSettingType.Priority:
			    return "TempFilterPriority";
		    case SqlDBManager.FilterSettingType.TaskState:
			    return "TempFilterState";
		    case SqlDBManager.FilterSettingType.EventType:
			    return "TempFilterEventType";
		    case SqlDBManager.FilterSettingType.ProjectAssociate:
			    return "TempFilterAssociateType";
            case SqlDBManager.FilterSettingType.BatchId:
                return "TempFilterBatchId";
            case SqlDBManager.FilterSettingType.ErrorDescription:
                return "TempFilterErrorDescription";
            case SqlDBManager.FilterSettingType.BatchName:
                return "TempFilterBatchName";
            case SqlDBManager.FilterSettingType.DocumentId:
                return "TempFilterDocumentId";
            case SqlDBManager.FilterSettingType.FOOperatorId:
                return "TempFilterFOOperatorId";
            default:
                // A setting type with no session key is reported through Utility.Assert with the
                // resource key MSG_INVALID_SETTING_TYPE.
                Utility.Assert(false, "MSG_INVALID_SETTING_TYPE");
                return string.Empty;
        }
    }

    /// <summary>
    /// Describes the front-office performance report filter from batch type, stage and batch name,
    /// in that order. The not-used message appears only when all three are null or empty.
    /// </summary>
    private string getSLABatchsFilterDescription()
    {
        string description = string.Empty;
        string batchName = GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchName);
        string batchType = GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        string stage = GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);

        if (string.IsNullOrEmpty(batchType) &&
            string.IsNullOrEmpty(stage) &&
            string.IsNullOrEmpty(batchName))
        {
            description = ResourceHelper.LoadResString("MSG_REPORT_FILTER_NOT_USED");
        }
        else
        {
            StringBuilder filterDescription = new StringBuilder();

            addParameterToDescription(batchType, SqlDBManager.FilterSettingType.BatchType, filterDescription);
            addParameterToDescription(stage, SqlDBManager.FilterSettingType.Stage, filterDescription);
            addParameterToDescription(batchName, SqlDBManager.FilterSettingType.BatchName, filterDescription);

            // The header goes in at position 0 only after all parameters are appended. That way
            // addParameterToDescription sees an empty builder for the first parameter and writes
            // no leading separator; inserting the header first would put ", " straight after it.
            filterDescription.Insert(0, string.Format("{0}: ", ResourceHelper.LoadResString("MSG_REPORT_FILTER_DESCRIPTION")));

            description = filterDescription.ToString();
        }

        return description;
    }

    /// <summary>
    /// The order of the append calls sets the order in the text: batch type, stage, start date,
    /// finish date, priority, batch name, front-office operator. For example, with only Stage and
    /// Priority set, the result is the header, the stage text, ", " and then the priority text.
    /// </summary>
    private string getBatchFilterDescription()
    {
        string description = string.Empty;
        string batchType = GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        string stage = GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        string startDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string priority = GetFilterSettingValue(SqlDBManager.FilterSettingType.Priority);
        string batchName = GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchName);
        string FOOperatorId = GetFilterSettingValue(SqlDBManager.FilterSettingType.FOOperatorId);

        // A parameter that is null (not loaded) and one that is empty (not stored) both count as
        // unset, so the not-used message appears only when none of the seven has a value.
        if (string.IsNullOrEmpty(batchType) && 
            string.IsNullOrEmpty(stage) &&
            string.IsNullOrEmpty(startDate) &&
            string.IsNullOrEmpty(finishDate) &&
            string.IsNullOrEmpty(priority) && 
            string.IsNullOrEmpty(batchName) &&
            string.IsNullOrEmpty(FOOperatorId))
        {
            description = ResourceHelper.LoadResString("MSG_REPORT_FILTER_NOT_USED");
        }
        else
        {
            StringBuilder filterDescription = new StringBuilder();

            addParameterToDescription(batchType, SqlDBManager.FilterSettingType.BatchType, filterDescription);
            addParameterToDescription(stage, SqlDBManager.FilterSettingType.Stage, filterDescription);
            addParameterToDescription(startDate, SqlDBManager.FilterSettingType.StartDate, filterDescription);
            addParameterToDescription(finishDate, SqlDBManager.FilterSettingType.FinishDate, filterDescription);
            addParameterToDescription(priority, SqlDBManager.FilterSettingType.Priority, filterDescription);
            addParameterToDescription(batchName, SqlDBManager.FilterSettingType.BatchName, filterDescription);
            addParameterToDescription(FOOperatorId, SqlDBManager.FilterSettingType.FOOperatorId, filterDescription);

            filterDescription.Insert(0,string.Format("{0}: ", ResourceHelper.LoadResString("MSG_REPORT_FILTER_DESCRIPTION")));

            description = filterDescription.ToString();            
        }

        return description;        
    }

    /// <summary>
    /// Shared by the three deleted-per-stage filter types. With only StartDate set, the result is
    /// the header followed by the start-date text, with no separator.
    /// </summary>
    private string getDateFilterDescription()
    {
        string description = string.Empty;        
        string startDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);

        if (string.IsNullOrEmpty(startDate) && string.IsNullOrEmpty(finishDate))
        {
            description = ResourceHelper.LoadResString("MSG_REPORT_FILTER_NOT_USED");
        }
        else
        {
            StringBuilder filterDescription = new StringBuilder();

            addParameterToDescription(startDate, SqlDBManager.FilterSettingType.StartDate, filterDescription);
            addParameterToDescription(finishDate, SqlDBManager.FilterSettingType.FinishDate, filterDescription);

            filterDescription.Insert(0, string.Format("{0}: ", ResourceHelper.LoadResString("MSG_REPORT_FILTER_DESCRIPTION")));

            description = filterDescription.ToString();
        }

        return description;        
    }

    /// <summary>
    /// Operator is read third but rendered first, so the text order is operator, start date, finish
    /// date, batch type.
    /// </summary>
    private string getFullScannersFilterDescription()
    {
        string description = string.Empty;
        string startDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string filterOperator = GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string batchType = GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);

        if (string.IsNullOrEmpty(startDate) && 
            string.IsNullOrEmpty(finishDate) && 
            string.IsNullOrEmpty(filterOperator) &&
            string.IsNullOrEmpty(batchType))
        {
            description = ResourceHelper.LoadResString("MSG_REPORT_FILTER_NOT_USED");
        }
        else
        {
            StringBuilder filterDescription = new StringBuilder();

            addParameterToDescription(filterOperator, SqlDBManager.FilterSettingType.Operator, filterDescription);
            addParameterToDescription(startDate, SqlDBManager.FilterSettingType.StartDate, filterDescription);
            addParameterToDescription(finishDate, SqlDBManager.FilterSettingType.FinishDate, filterDescription);
            addParameterToDescription(batchType, SqlDBManager.FilterSettingType.BatchType, filterDescription);

            filterDescription.Insert(0, string.Format("{0}: ", ResourceHelper.LoadResString("MSG_REPORT_FILTER_DESCRIPTION")));

            description = filterDescription.ToString();
        }

        return description;        
    }

    /// <summary>
    /// Shared by the per-user batch and task filters. The text order is operator, start date,
    /// finish date, whatever order the values were read in.
    /// </summary>
    private string getDateUserFilterDescription()
    {
        string description = string.Empty;        
        string startDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string filterOperator = GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);

        // Gives the not-used message only when the date range and the operator are all unset.
        if (string.IsNullOrEmpty(startDate) && string.IsNullOrEmpty(finishDate) && string.IsNullOrEmpty(filterOperator))
        {
            description = ResourceHelper.LoadResString("MSG_REPORT_FILTER_NOT_USED");
        }
        else
        {
            StringBuilder filterDescription = new StringBuilder();

            addParameterToDescription(filterOperator, SqlDBManager.FilterSettingType.Operator, filterDescription);
            addParameterToDescription(startDate, SqlDBManager.FilterSettingType.StartDate, filterDescription);
            addParameterToDescription(finishDate, SqlDBManager.FilterSettingType.FinishDate, filterDescription);

            filterDescription.Insert(0, string.Format("{0}: ", ResourceHelper.LoadResString("MSG_REPORT_FILTER_DESCRIPTION")));

            description = filterDescription.ToString();
        }

        return description;        
    }

    /// <summary>
    /// No not-used branch: ProjectAssociate is loaded with a "0" fallback, so at least that entry
    /// is always appended and the result always begins with the header.
    /// </summary>
    private string getEventLogFilterDescription()
    {
        string description = string.Empty;        
        string eventType = GetFilterSettingValue(SqlDBManager.FilterSettingType.EventType);
        string startDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string role = GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);
        string filterOperator = GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);        
        string associate = GetFilterSettingValue(SqlDBManager.FilterSettingType.ProjectAssociate);
        string batchId = GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchId);
        string docId = GetFilterSettingValue(SqlDBManager.FilterSettingType.DocumentId);
        
        StringBuilder filterDescription = new StringBuilder();

        addParameterToDescription(eventType, SqlDBManager.FilterSettingType.EventType, filterDescription);
        addParameterToDescription(filterOperator, SqlDBManager.FilterSettingType.Operator, filterDescription);
        addParameterToDescription(startDate, SqlDBManager.FilterSettingType.StartDate, filterDescription);
        addParameterToDescription(finishDate, SqlDBManager.FilterSettingType.FinishDate, filterDescription);
        addParameterToDescription(role, SqlDBManager.FilterSettingType.Role, filterDescription);
        addParameterToDescription(batchId, SqlDBManager.FilterSettingType.BatchId, filterDescription);
        addParameterToDescription(docId, SqlDBManager.FilterSettingType.DocumentId, filterDescription);
        // ProjectAssociate goes last, so its text follows all the labeled parameters.
        addParameterToDescription(associate, SqlDBManager.FilterSettingType.ProjectAssociate, filterDescription);
        filterDescription.Insert(0, string.Format("{0}: ", ResourceHelper.LoadResString("MSG_REPORT_FILTER_DESCRIPTION")));

        description = filterDescription.ToString();            

        return description;        
    }

    /// <summary>
    /// Like the event log builder, it has no not-used branch, because the ProjectAssociate fallback
    /// of "0" always contributes text. The order is start date, finish date, role, associate, error
    /// description.
    /// </summary>
    private string getErrorLogFilterDescription()
    {
        string description = string.Empty;        
        string startDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDate = GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string role = GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);
        string associate = GetFilterSettingValue(SqlDBManager.FilterSettingType.ProjectAssociate);
        string errorDescription = GetFilterSettingValue(SqlDBManager.FilterSettingType.ErrorDescription);
        
        StringBuilder filterDescription = new StringBuilder();

        addParameterToDescription(startDate, SqlDBManager.FilterSettingType.StartDate, filterDescription);
        addParameterToDescription(finishDate, SqlDBManager.FilterSettingType.FinishDate, filterDescription);
        addParameterToDescription(role, SqlDBManager.FilterSettingType.Role, filterDescription);
        addParameterToDescription(associate, SqlDBManager.FilterSettingType.ProjectAssociate, filterDescription);
        addParameterToDescription(errorDescription, SqlDBManager.FilterSettingType.ErrorDescription, filterDescription);

        filterDescription.Insert(0, string.Format("{0}: ", ResourceHelper.LoadResString("MSG_REPORT_FILTER_DESCRIPTION")));

        description = filterDescription.ToString();            

        return description;        
    }


    /// <summary>
    /// Gives the not-used message only when operator, workstation, role, stage and batch type are
    /// all unset; otherwise it renders them in that order.
    /// </summary>
    private string getSessionFilterDescription()
    {
        string description = string.Empty;        
        string filterOperator = GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string workstation = GetFilterSettingValue(SqlDBManager.FilterSettingType.Workstation);
        string role = GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);
        string stage = GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        string batchType = GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);

        if (string.IsNullOrEmpty(stage) && 
            string.IsNullOrEmpty(workstation) &&
            string.IsNullOrEmpty(filterOperator) && 
            string.IsNullOrEmpty(role) &&
            string.IsNullOrEmpty(batchType))
        {
            description = ResourceHelper.LoadResString("MSG_REPORT_FILTER_NOT_USED");
        }
        else
        {
            StringBuilder filterDescription = new StringBuilder();
            
            addParameterToDescription(filterOperator, SqlDBManager.FilterSettingType.Operator, filterDescription);
            addParameterToDescription(workstation, SqlDBManager.FilterSettingType.Workstation, filterDescription);
            addParameterToDescription(role, SqlDBManager.FilterSettingType.Role, filterDescription);
            addParameterToDescription(stage, SqlDBManager.FilterSettingType.Stage, filterDescription);
            addParameterToDescription(batchType, SqlDBManager.FilterSettingType.BatchType, filterDescription);

            filterDescription.Insert(0, string.Format("{0}: ", ResourceHelper.LoadResString("MSG_REPORT_FILTER_DESCRIPTION")));

            description = filterDescription.ToString();
       }

        return description;
    } 

    /// <summary>
    /// Describes task filters in the order operator, stages, priority, state, batch. The not-used
    /// message needs all five values to be unset.
    /// </summary>
    private string getTaskFilterDescription()
    {
        string description = string.Empty;
        string filterOperator = GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string stage = GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        string priority = GetFilterSettingValue(SqlDBManager.FilterSettingType.Priority);
        string state = GetFilterSettingValue(SqlDBManager.FilterSettingType.TaskState);
        string batchId = GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchId);

        if (string.IsNullOrEmpty(filterOperator) && 
            string.IsNullOrEmpty(state) &&
            string.IsNullOrEmpty(stage) &&
            string.IsNullOrEmpty(priority) &&
            string.IsNullOrEmpty(batchId))
        {
            description = ResourceHelper.LoadResString("MSG_REPORT_FILTER_NOT_USED");
        }
        else
        {
            StringBuilder filterDescription = new StringBuilder();                       

            addParameterToDescription(filterOperator, SqlDBManager.FilterSettingType.Operator, filterDescription);
            // Stage is passed as StageIds, so a ';'-separated id list such as "3;7" is resolved
            // into names joined by ", " instead of being parsed as one integer.
            addParameterToDescription(stage, SqlDBManager.FilterSettingType.StageIds, filterDescription);
            addParameterToDescription(priority, SqlDBManager.FilterSettingType.Priority, filterDescription);
            addParameterToDescription(state, SqlDBManager.FilterSettingType.TaskState, filterDescription);
            addParameterToDescription(batchId, SqlDBManager.FilterSettingType.BatchId, filterDescription);

            filterDescription.Insert(0, string.Format("{0}: ", ResourceHelper.LoadResString("MSG_REPORT_FILTER_DESCRIPTION")));

            description = filterDescription.ToString();
        }

        return description;
    } 

    /// <summary>
    /// Appends one fragment for a non-empty value: a separator if the builder already holds text,
    /// then the value put into a per-type resource template, with ids first turned into names.
    /// Id-based types go through Convert.ToInt32, which throws FormatException for text that is not
    /// an integer, so the stored values for those types must be integers.
    /// </summary>
    private void addParameterToDescription(string value, SqlDBManager.FilterSettingType type, StringBuilder description)
    {
        // Null or empty means the parameter is unset; returning here keeps out both its text and
        // its separator.
        if (string.IsNullOrEmpty(value))
        {
            return;
        }

        // The separator comes before the fragment, not after it, so the text never ends with a
        // dangling ", ".
        if (description.Length > 0)
        {
            description.Append(DescriptionSeparator);
        }

        string valueToAdd = string.Empty;

        switch(type)
        {
            case SqlDBManager.FilterSettingType.BatchType:
                // Looks up the name stored for the batch type id in the current project, then
                // passes that name through LoadBatchTypeName for display.
                valueToAdd = ResourceHelper.LoadBatchTypeName(SqlDBManager.GetBatchTypeName(Configuration.CurrentProjectId, Convert.ToInt32(value), Configuration.CurrentConnectionString), false);
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_BATCH_TYPE"), valueToAdd));
                break;

            case SqlDBManager.FilterSettingType.Operator:
                // The operator id is turned into a user name on the current connection before
                // formatting.
                valueToAdd = SqlDBManager.GetUserName(Convert.ToInt32(value), Configuration.CurrentConnectionString);
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_OPERATOR"), valueToAdd));
                break;

            // Dates are printed as they were loaded, already converted when the settings were
            // read.
            case SqlDBManager.FilterSettingType.StartDate:
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_START_DATE"), value));
                break;

            case SqlDBManager.FilterSettingType.FinishDate:
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_FINISH_DATE"), value));
                break;

            case SqlDBManager.FilterSettingType.Stage:
                // The value is compared as text with "-2", which is shown with the
                // ALL_STAGES_WO_PROCESSED_ITEM resource instead of a stage-name lookup. Any other
                // value must parse as an integer.
                if (value == (-2).ToString())
                {
                    valueToAdd = ResourceHelper.LoadResString("ALL_STAGES_WO_PROCESSED_ITEM");
                } else
                {
                    valueToAdd = ResourceHelper.LoadLocalizedStageName(Convert.ToInt32(value), string.Empty);
                }
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_STAGE"), valueToAdd));
                break;

            case SqlDBManager.FilterSettingType.Role:
                valueToAdd = ResourceHelper.LoadRoleName(Convert.ToInt32(value), string.Empty);
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_ROLE"), valueToAdd));
                break;

            case SqlDBManager.FilterSettingType.Workstation:
                valueToAdd = ResourceHelper.LoadStationTypeName(Convert.ToInt32(value), string.Empty);
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_WORKSTATION"), valueToAdd));
                break;

            case SqlDBManager.FilterSettingType.Priority:
                // Priority and task state are integer codes turned into display names by
                // ResourceHelper.
                valueToAdd = ResourceHelper.LoadPriorityName(Convert.ToInt32(value));
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_PRIORITY"), valueToAdd));
                break;

            case SqlDBManager.FilterSettingType.TaskState:
                valueToAdd = ResourceHelper.LoadTaskStateName(Convert.ToInt32(value));
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_TASK_STATE"), valueToAdd));
                break;

            case SqlDBManager.FilterSettingType.EventType:
                // Event types can hold several ids, so they are expanded by getEventTypesList
                // instead of a single lookup.
                valueToAdd = getEventTypesList(value);
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_EVENT_TYPE"), valueToAdd));
                break;

            case SqlDBManager.FilterSettingType.ProjectAssociate:
                // Appended as returned, with no MSG_REPORT_FILTER_ template around it, so any
                // label has to come from the resource text itself.
                valueToAdd = ResourceHelper.LoadProjectAssociate(value);
                description.Append(valueToAdd);
                break;

            case SqlDBManager.FilterSettingType.BatchId:
                // BatchId is turned into the batch name in the current project. It shares the
                // MSG_REPORT_FILTER_BATCH template with BatchName, whose value is printed as
                // typed.
                valueToAdd = SqlDBManager.GetBatchName(Configuration.CurrentProjectId, Convert.ToInt32(value), Configuration.CurrentConnectionString);
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_BATCH"), valueToAdd));
                break;

            case SqlDBManager.FilterSettingType.ErrorDescription:
                // Error description, batch name and document id are free text and are formatted
                // without any lookup.
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_ERROR_DESCRIPTION"), value));
                break;
            case SqlDBManager.FilterSettingType.BatchName:
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_BATCH"), value));
                break;
            case SqlDBManager.FilterSettingType.DocumentId:
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_DOCUMENTID"), value));
                break;
            case SqlDBManager.FilterSettingType.StageIds:
                // The value is split on ';' and all the ids are resolved in one call for the
                // current project.
                string[] stages = SqlDBManager.GetProcessingStageNames(Configuration.CurrentConnectionString, Configuration.CurrentProjectId, value.Split(';'));
                foreach (string stage in stages)
                    valueToAdd += (!string.IsNullOrEmpty(valueToAdd) ? DescriptionSeparator : "") + stage;
                description.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_STAGE_IDS"), valueToAdd));
                break;
            case SqlDBManager.FilterSettingType.FOOperatorId:
            	valueToAdd = ResourceHelper.LoadBatchTypeName(SqlDBManager.GetUserName(Convert.ToInt32(value), Configuration.CurrentConnectionString), false);
                // The label comes from the filter resource set, not from a MSG_REPORT_FILTER_
                // template; ": {0}" is added to it to make the format string.
                string fmt = ResourceHelper.LoadFilterResString("FRONTOFFICE_OPERATOR") + ": {0}";
                description.Append(string.Format(fmt, valueToAdd));
                break;
            default: break;
        }
    }

    /// <summary>
    /// Turns a comma-separated list of event type ids into their names, joined by a bare comma. For
    /// example, "1,4" splits into "1" and "4", each goes through Convert.ToInt32 and LoadEventName,
    /// and the result is the two names with a comma between them. Each piece must parse as an
    /// integer; an empty piece, such as one left by a trailing comma, makes Convert.ToInt32 throw
    /// FormatException.
    /// </summary>
    private string getEventTypesList(string eventTypes)
    {
        StringBuilder result = new StringBuilder();

        string[] eventList = eventTypes.Split(',');

        foreach (string eventType in eventList)
        {
            string event_name = ResourceHelper.LoadEventName(Convert.ToInt32(eventType));
            // The comma is written before every name except the first, so the list has no leading
            // or trailing comma.
            result.Append((result.Length > 0 ? "," : string.Empty));
            result.Append(event_name);
        }

        return result.ToString();
    }

    #endregion    
}

#endregion
