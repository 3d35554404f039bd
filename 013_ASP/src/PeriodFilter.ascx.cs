public partial class PeriodFilter : BaseFilter
{
    protected override void ShowFilterParameters(int filterId)
    {
        // Reads the BatchGeneral filter settings, passing filterId == 0 to FilterHelper as its
        // second argument.
        FilterHelper flt = new FilterHelper(filterId, filterId == 0, SqlDBManager.FilterType.BatchGeneral);
        dateFrom.Date = flt.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        dateTo.Date = flt.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
    }

    protected override void SaveFilterInDatabase(string connString, int filterId)
    {
        // Both dates go through Utility.ConvertDateToSqlFormat before storing, the same conversion
        // used for the session copy.
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.StartDate, Utility.ConvertDateToSqlFormat(dateFrom.Date));
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.FinishDate, Utility.ConvertDateToSqlFormat(dateTo.Date));
    }

    protected override void SaveFilterInSession()
    {
        // The session keys hold the same converted start and finish values that
        // SaveFilterInDatabase writes.
        Session["TempFilterStartDate"] = Utility.ConvertDateToSqlFormat(dateFrom.Date);
        Session["TempFilterFinishDate"] = Utility.ConvertDateToSqlFormat(dateTo.Date);
    }
}
