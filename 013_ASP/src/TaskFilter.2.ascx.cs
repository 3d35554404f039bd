/*
 * Edits a saved task filter through five selectors: operator, priority, stage, state and batch.
 * ShowFilterParameters reads each stored setting through FilterHelper into its selector.
 * SaveFilterInDatabase and SaveFilterInSession write the same five values back, one through
 * SqlDBManager and one under TempFilter session keys. RefreshFilterParameters reloads only the
 * batch list. Each setting type maps to one control in all three overrides, so they must change
 * together.
 */
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class TaskFilter : BaseFilter
{
    #region FilterConditions

    /// <summary>
    /// refresh the list of batches offered by the batch selector
    /// </summary>
    public void RefreshFilterParameters()
    {
        batchSelector.RefreshBatchList();
    }//RefreshFilterParameters

    protected override void ShowFilterParameters(int filterId)
    {
        // Uses the task filter type, and passes true as the second argument only when the filter
        // id is 0.
        FilterHelper filterHelper = new FilterHelper(filterId, (filterId == 0), SqlDBManager.FilterType.Tasks);

        operatorSelector.OperatorId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.OperatorID);
        prioritySelector.Priority = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Priority);
        stageSelector.StageType = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        stateSelector.StateId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.State);
        // Only the batch selector is also handed the filter id, and this happens before its
        // selected value is set.
        batchSelector.FilterId = filterId;
        batchSelector.SelectedValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchID);
    }

    protected override void SaveFilterInDatabase(string connString, int filterId)
    {
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.OperatorID, operatorSelector.OperatorId);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Priority, prioritySelector.Priority);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Stage, stageSelector.StageType);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.State, stateSelector.StateId);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.BatchID, batchSelector.SelectedValue);
    }

    protected override void SaveFilterInSession()
    {
        Session["TempFilterOperatorId"] = operatorSelector.OperatorId;
        Session["TempFilterPriority"] = prioritySelector.Priority;
        // The stage key is the same one the SLA batch filter writes, so both filters read and
        // overwrite one shared session value.
        Session["TempFilterStageType"] = stageSelector.StageType;
        Session["TempFilterStateId"] = stateSelector.StateId;
        Session["TempFilterBatchId"] = batchSelector.SelectedValue;
    }

    #endregion
}
