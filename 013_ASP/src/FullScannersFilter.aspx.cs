/*
 * Full scanner filter page that carries four settings between its controls and the filter store:
 * batch type, start date, finish date and operator. ShowFilterParameters reads them through a
 * FilterHelper of type FullScanner. The two save methods write them to the database under a filter
 * id, or to session.
 */
using static SqlDBManager;

public partial class FullScannersFilter : BaseFilter
{
    public void RefreshFilterParameters()
    {
        this.batchTypeSelector.RefreshBatchTypeList();
    }

    protected override void ShowFilterParameters(int filterId)
    {
        // The second argument is true only when filterId is 0.
        FilterHelper fh = new FilterHelper(filterId, (filterId == 0), FilterType.FullScanner);
        this.batchTypeSelector.BatchTypeId = fh.GetFilterSettingValue(FilterSettingType.BatchType);
        this.dateFrom.Date = fh.GetFilterSettingValue(FilterSettingType.StartDate);
        this.dateTo.Date = fh.GetFilterSettingValue(FilterSettingType.FinishDate);
        this.operatorSelector.UserId = fh.GetFilterSettingValue(FilterSettingType.Operator);
    }

    protected override void SaveFilterInDatabase(string connString, int filterId)
    {
        SetFilterSetting(connString, filterId, FilterSettingType.BatchType, this.batchTypeSelector.BatchTypeId);
        SetFilterSetting(connString, filterId, FilterSettingType.StartDate, Utility.ConvertDateToSqlFormat(dateFrom.Date));
        SetFilterSetting(connString, filterId, FilterSettingType.FinishDate, Utility.ConvertDateToSqlFormat(dateTo.Date));
        SetFilterSetting(connString, filterId, FilterSettingType.Operator, operatorSelector.UserId);
    }

    protected override void SaveFilterInSession()
    {
        Session["TempFilterBatchTypeId"] = batchTypeSelector.BatchTypeId;
        // These date and user keys are shared with the event filter page, so the last page saved
        // overwrites them.
        Session["TempFilterStartDate"] = Utility.ConvertDateToSqlFormat(this.dateFrom.Date);
        Session["TempFilterFinishDate"] = Utility.ConvertDateToSqlFormat(dateTo.Date);
        Session["TempFilterUserId"] = operatorSelector.UserId;
    }
}
