/// <summary>
/// Connects the filter control's date and operator fields to storage. It fills them from a saved
/// filter, writes them back to the database, or keeps them in session state.
/// </summary>
public class VerifCorrectFilter : BaseFilter
{
    protected System.Web.UI.WebControls.Label Label1;
    protected System.Web.UI.WebControls.Label Label2;
    protected ASP.dateselector_ascx dateFrom;
    protected ASP.dateselector_ascx dateTo;
    protected ASP.operatorselector_ascx operatorSelector;

    public void RefreshFilterParameters()
    {
        operatorSelector.RefreshUsersList();
    }

    
    protected override void ShowFilterParameters(int filterId)
    {
        // The second argument is true exactly when filterId is 0. The start date, finish date and
        // operator values are then read from the helper into the controls.
        FilterHelper helper = new FilterHelper(filterId, filterId == 0, SqlDBManager.FilterType.Corrector);
        dateFrom.Date = helper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        dateTo.Date = helper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        operatorSelector.UserId = helper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
    }

    protected override void SaveFilterInDatabase(string connString, int filterId)
    {
        // Dates pass through Utility.ConvertDateToSqlFormat before they are stored, here and in
        // SaveFilterInSession. The operator id is stored unchanged.
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.StartDate, Utility.ConvertDateToSqlFormat(dateFrom.Date));
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.FinishDate, Utility.ConvertDateToSqlFormat(dateTo.Date));
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Operator, operatorSelector.UserId);
    }

    protected override void SaveFilterInSession()
    {
        Session["TempFilterStartDate"] = Utility.ConvertDateToSqlFormat(dateFrom.Date);
        Session["TempFilterFinishDate"] = Utility.ConvertDateToSqlFormat(dateTo.Date);
        Session["TempFilterUserId"] = operatorSelector.UserId;
    }
}
