/*
 * Edits a task filter made of five settings: operator, stage, priority, task state and batch, each
 * held by its own selector control. The three BaseFilter overrides move these same five values in
 * three ways. ShowFilterParameters loads stored settings into the selectors, SaveFilterInDatabase
 * writes them through SqlDBManager, and SaveFilterInSession keeps them under fixed session keys. A
 * new setting has to be added to all three methods together.
 */
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.Profile;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public partial class TaskFilter : BaseFilter
{
    #region Fields

    protected Label Label1;
    protected Label Label2;
    protected Label Label4;
    protected Label Label3;
    protected ASP.operatorselector_ascx operatorSelector;
    protected ASP.stageselector_ascx stageSelector;
    protected ASP.taskstateselector_ascx stateSelector;
    protected ASP.priorityselector_ascx prioritySelector;
    protected Label Label5;
    protected ASP.batchselector_ascx batchSelector;

    #endregion

    #region Protected Properties

    protected DefaultProfile Profile
    {
        get { return (DefaultProfile)Context.Profile; }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)Context.ApplicationInstance; }
    }

    #endregion

    #region Public Methods
    /// <summary>
    /// Only the operator list is reloaded, and the other selectors keep their current data.
    /// </summary>
    public void RefreshFilterParameters()
    {
        operatorSelector.RefreshUsersList();
    }
    #endregion

    #region Overrided Methods

    /// <summary>
    /// Отображение свойств фильтрации в панели свойств фильтраии
    /// </summary>
    /// <param name="filterId">Идентификатор фильтра задачи</param>
    protected override void ShowFilterParameters(int filterId)
    {
        // FilterHelper's second argument is true only when filterId is 0. Each value read is
        // passed straight to the selector property that SaveFilterInDatabase later reads back.
        FilterHelper helper = new FilterHelper(filterId, filterId == 0, SqlDBManager.FilterType.Task);
        operatorSelector.UserId = helper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        stageSelector.StageIds = helper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        prioritySelector.Priority = helper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Priority);
        stateSelector.TaskState = helper.GetFilterSettingValue(SqlDBManager.FilterSettingType.TaskState);
        batchSelector.BatchId = helper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchId);
    }

    /// <summary>
    /// Сохранения свойств фильтрации в БД
    /// </summary>
    /// <param name="connString">Строка подключения</param>
    /// <param name="filterId">Идентификатор фильтра задачи</param>
    protected override void SaveFilterInDatabase(string connString, int filterId)
    {
        // Each call writes one setting type under filterId and pairs each selector with the same
        // setting type that ShowFilterParameters reads.
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Operator, operatorSelector.UserId);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Stage, stageSelector.StageIds);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Priority, prioritySelector.Priority);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.TaskState, stateSelector.TaskState);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.BatchId, batchSelector.BatchId);
    }

    protected override void SaveFilterInSession()
    {
        // Keeps the same five values in the session under fixed Temp keys, with no filter id and
        // no database write.
        Session["TempFilterUserId"] = operatorSelector.UserId;
        Session["TempFilterStageType"] = stageSelector.StageIds;
        Session["TempFilterPriority"] = prioritySelector.Priority;
        Session["TempFilterState"] = stateSelector.TaskState;
        Session["TempFilterBatchId"] = batchSelector.BatchId;
    }

    #endregion


}
