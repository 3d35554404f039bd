/*
 * Edits a saved SLA batch filter through three inputs: a batch type selector, a stage selector and
 * a batch name text box. ShowFilterParameters reads each stored setting through FilterHelper into
 * its control. SaveFilterInDatabase and SaveFilterInSession copy the same three values back out,
 * one through SqlDBManager filter settings and one under session keys. The three overrides share
 * these controls, so a setting added to one must be added to all three.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class SLABatchsFilter : BaseFilter
{
    /*
     =============================================================================================
     Session/variables used
     ---------------------------------------------------------------------------------------------
     TempFilterBatchTypeId
     TempFilterBatchName
     TempFilterStageType
    */
    /// <summary>
    /// refresh the list of batch types offered by the batch type selector
    /// </summary>
    public void RefreshFilterParameters()
    {
        batchTypeSelector.RefreshBatchTypeList();
    }//RefreshFilterParameters

    protected override void ShowFilterParameters(int filterId)
    {
        // The second argument is true only when the filter id is 0.
        FilterHelper filterHelper = new FilterHelper(filterId, (filterId == 0), SqlDBManager.FilterType.SLABatchs);

        batchTypeSelector.BatchTypeId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        stageSelector.StageType = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        txtBatchName.Text = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchName);
    }

    protected override void SaveFilterInDatabase(string connString, int filterId)
    {
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.BatchType, batchTypeSelector.BatchTypeId);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Stage, stageSelector.StageType);
        // The batch name is trimmed before it is stored, so spaces typed around it are not kept;
        // the session copy is trimmed the same way.
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.BatchName, txtBatchName.Text.Trim());
    }

    protected override void SaveFilterInSession()
    {
        Session["TempFilterBatchTypeId"] = batchTypeSelector.BatchTypeId;
        Session["TempFilterStageType"] = stageSelector.StageType;
        Session["TempFilterBatchName"] = txtBatchName.Text.Trim();
    }
}
