/*
 * Moves five filter settings (batch type, workstation, role, operator, stage) between their
 * selector controls and either a saved database filter or temporary session keys. The three
 * BaseFilter overrides each handle the same five settings, so a new setting must be added to all
 * three. RefreshFilterParameters reloads the selector lists that can change.
 */
using System.Web.UI.WebControls;

public partial class SessionFilter : BaseFilter
{
    public void RefreshFilterParameters()
    {
        // Only the operator and batch type lists are reloaded; the stage, station type and role
        // selectors are left as they are.
        operatorSelector.RefreshUsersList();
        batchTypeSelector.RefreshBatchTypeList();
    }

    protected override void ShowFilterParameters(int filterId)
    {
        // Uses the Session filter type, passing filterId == 0 to FilterHelper as its second
        // argument.
        FilterHelper flt = new FilterHelper(filterId, filterId == 0, SqlDBManager.FilterType.Session);

        // Прочитаем настройки фильтра и выставим их в соотв. контролы
        batchTypeSelector.BatchTypeId = flt.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        stationTypeSelector.StationType = flt.GetFilterSettingValue(SqlDBManager.FilterSettingType.Workstation);
        roleSelector.RoleType = flt.GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);
        operatorSelector.UserId = flt.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        stageSelector.StageType = flt.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
    }

    protected override void SaveFilterInDatabase(string connString, int filterId)
    {
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.BatchType, batchTypeSelector.BatchTypeId);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Workstation, stationTypeSelector.StationType);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Role, roleSelector.RoleType);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Operator, operatorSelector.UserId);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Stage, stageSelector.StageType);
    }

    protected override void SaveFilterInSession()
    {
        // Values are stored as the selectors return them, without the date conversion that
        // PeriodFilter applies.
        Session["TempFilterBatchTypeId"] = batchTypeSelector.BatchTypeId;
        Session["TempFilterStationType"] = stationTypeSelector.StationType;
        Session["TempFilterRoleType"] = roleSelector.RoleType;
        Session["TempFilterUserId"] = operatorSelector.UserId;
        Session["TempFilterStageType"] = stageSelector.StageType;        
    }
}
