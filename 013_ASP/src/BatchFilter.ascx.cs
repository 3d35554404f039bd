/*
 * Edits a batch filter's seven settings: batch type, stage, start and finish dates, priority,
 * batch name and operator id. On display, values flow from a FilterHelper into the child selector
 * controls. On save, they flow back out of those controls either to stored filter settings through
 * SqlDBManager or to session keys prefixed TempFilter. Both save paths use the same seven settings
 * with the same date conversion and name trimming.
 */
using System;
using System.Data.SqlClient;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class BatchFilter : BaseFilter
{
    /// <summary>
    /// Reloads only the batch type choices in its selector; the other selectors and the values
    /// currently shown are left untouched.
    /// </summary>
    public void RefreshFilterParameters()
    {
        batchTypeSelector.RefreshBatchTypeList();
    }

    /// <summary>
    /// Fills each control from the stored filter. The helper is told whether filterId is zero, and
    /// each value is read through GetFilterSettingValue by its FilterSettingType.
    /// </summary>
    protected override void ShowFilterParameters(int filterId)
    {
        FilterHelper filterHelper = new FilterHelper(filterId,
                                                    (filterId == 0),
                                                    SqlDBManager.FilterType.Batch);

        this.batchTypeSelector.BatchTypeId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        this.stageSelector.StageType = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        this.dateFrom.Date = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        this.dateTo.Date = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        this.prioritySelector.Priority = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Priority);
        this.txtBatchName.Text = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchName);
        this.operatorSelector.UserId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FOOperatorId);
    }

    /// <summary>
    /// Writes one setting per SetFilterSetting call, seven in all, under the given filterId. A
    /// setting added to the form needs a matching line here, in ShowFilterParameters and in
    /// SaveFilterInSession.
    /// </summary>
    protected override void SaveFilterInDatabase(string connString, int filterId)
    {
        SqlDBManager.SetFilterSetting(connString, filterId,
            SqlDBManager.FilterSettingType.BatchType, this.batchTypeSelector.BatchTypeId);

        SqlDBManager.SetFilterSetting(connString, filterId,
            SqlDBManager.FilterSettingType.Stage, this.stageSelector.StageType);

        // Dates are stored in the form ConvertDateToSqlFormat produces, the same form
        // SaveFilterInSession uses for its date keys.
        SqlDBManager.SetFilterSetting(connString, filterId,
            SqlDBManager.FilterSettingType.StartDate, Utility.ConvertDateToSqlFormat(this.dateFrom.Date));

        SqlDBManager.SetFilterSetting(connString, filterId,
            SqlDBManager.FilterSettingType.FinishDate, Utility.ConvertDateToSqlFormat(this.dateTo.Date));

        SqlDBManager.SetFilterSetting(connString, filterId,
            SqlDBManager.FilterSettingType.Priority, this.prioritySelector.Priority);

        // Leading and trailing spaces are trimmed, so a name of only spaces is saved as an empty
        // string.
        SqlDBManager.SetFilterSetting(connString, filterId,
            SqlDBManager.FilterSettingType.BatchName, this.txtBatchName.Text.Trim());

        SqlDBManager.SetFilterSetting(connString, filterId,
            SqlDBManager.FilterSettingType.FOOperatorId, this.operatorSelector.UserId.ToString());
    }

    /// <summary>
    /// Keeps the same seven values in session under TempFilter keys, converted as in the database
    /// save, without touching the database.
    /// </summary>
    protected override void SaveFilterInSession()
    {
        Session["TempFilterBatchTypeId"] = this.batchTypeSelector.BatchTypeId;
        Session["TempFilterStageType"] = this.stageSelector.StageType;
        Session["TempFilterStartDate"] = Utility.ConvertDateToSqlFormat(this.dateFrom.Date);
        Session["TempFilterFinishDate"] = Utility.ConvertDateToSqlFormat(this.dateTo.Date);
        Session["TempFilterPriority"] = this.prioritySelector.Priority;
        Session["TempFilterBatchName"] = this.txtBatchName.Text.Trim();
        Session["TempFilterFOOperatorId"] = this.operatorSelector.UserId.ToString();
    }
}
