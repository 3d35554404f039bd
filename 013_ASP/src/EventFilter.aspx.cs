/*
 * Event log filter page that moves eight filter settings between its selector controls and two
 * stores. ShowFilterParameters reads them through a FilterHelper of type EventLog.
 * SaveFilterInDatabase writes them one setting at a time under a filter id. SaveFilterInSession
 * keeps them in session under TempFilter keys. Both save paths convert the two dates with
 * ConvertDateToSqlFormat, and the select-all checkbox follows whether the loaded event type is
 * empty.
 */
using System;
using static SqlDBManager;

public partial class EventFilter : BaseFilter
{
    public void RefreshFilterParameters()
    {
        this.operatorSelector.RefreshUsersList();
    }

    protected override void ShowFilterParameters(int filterId)
    {
        // The second argument is true only when filterId is 0.
        FilterHelper fh = new FilterHelper(filterId, (filterId == 0), FilterType.EventLog);
        string eventType = fh.GetFilterSettingValue(FilterSettingType.EventType);
        // A null or empty event type ticks the select-all checkbox, while the selector still
        // receives that empty value unchanged.
        chkSelectAll.Checked = string.IsNullOrEmpty(eventType);
        eventSelector.EventType = eventType;
        this.dateFrom.Date = fh.GetFilterSettingValue(FilterSettingType.StartDate);
        this.dateTo.Date = fh.GetFilterSettingValue(FilterSettingType.FinishDate);
        this.operatorSelector.UserId = fh.GetFilterSettingValue(FilterSettingType.Operator);
        this.roleSelector.RoleType = fh.GetFilterSettingValue(FilterSettingType.Role);
        this.projectAssociateSelector.AssociateType = fh.GetFilterSettingValue(FilterSettingType.ProjectAssociate);
        this.batchSelector.BatchId = fh.GetFilterSettingValue(FilterSettingType.BatchId);
        this.DocumentIdSelector.DocumentId = fh.GetFilterSettingValue(FilterSettingType.DocumentId);
    }

    protected override void SaveFilterInDatabase(string connString, int filterId)
    {
        SetFilterSetting(connString, filterId, FilterSettingType.EventType, this.eventSelector.EventType);
        // Dates are stored in SQL format here, the same conversion the session copy uses.
        SetFilterSetting(connString, filterId, FilterSettingType.StartDate, Utility.ConvertDateToSqlFormat(this.dateFrom.Date));
        SetFilterSetting(connString, filterId, FilterSettingType.FinishDate, Utility.ConvertDateToSqlFormat(this.dateTo.Date));
        SetFilterSetting(connString, filterId, FilterSettingType.Operator, this.operatorSelector.UserId);
        SetFilterSetting(connString, filterId, FilterSettingType.Role, this.roleSelector.RoleType);
        SetFilterSetting(connString, filterId, FilterSettingType.ProjectAssociate, this.projectAssociateSelector.AssociateType);
        SetFilterSetting(connString, filterId, FilterSettingType.BatchId, this.batchSelector.BatchId);
        SetFilterSetting(connString, filterId, FilterSettingType.DocumentId, this.DocumentIdSelector.DocumentId);
    }

    protected override void SaveFilterInSession()
    {
        // The StartDate, FinishDate and UserId keys are also written by the full scanner filter,
        // so whichever page saves to session last sets them.
        Session["TempFilterEventType"] = this.eventSelector.EventType;
        Session["TempFilterStartDate"] = Utility.ConvertDateToSqlFormat(this.dateFrom.Date);
        Session["TempFilterFinishDate"] = Utility.ConvertDateToSqlFormat(this.dateTo.Date);
        Session["TempFilterUserId"] = this.operatorSelector.UserId;
        Session["TempFilterRoleType"] = this.roleSelector.RoleType;
        Session["TempFilterAssociateType"] = this.projectAssociateSelector.AssociateType;
        Session["TempFilterBatchId"] = this.batchSelector.BatchId;
        Session["TempFilterDocumentId"] = DocumentIdSelector.DocumentId;
    }

    protected void SelectAllEvents(object sender, EventArgs e)
    {
        // Passes the checkbox's current state straight to the event selector.
        eventSelector.SelectAll(chkSelectAll.Checked);
    }
}
