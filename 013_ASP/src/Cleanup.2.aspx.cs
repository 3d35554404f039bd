/*
 * Drives a page for cleaning the database and event log, with manual choices for complete batches,
 * event log and report data, and settings for automatic cleanup. On the first request, Page_Load
 * fills the checkboxes and day counts from a new CleanupConf and from cleanupSettings, then calls
 * UpdateLabels and SetupUI; later requests keep the posted control state. Each checkbox handler
 * only reruns SetupUI, which enables labels from the current checkbox values. btnShowInfo_Click
 * copies the manual choices into a CleanupConf before UpdateLabels, and btnStore_Click writes the
 * automatic choices back to cleanupSettings.
 */
using System;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

/// <summary>
/// Страница очистки БД и журнала событий.
/// </summary>
public partial class Cleanup : System.Web.UI.Page
{
    #region Приватные поля

    /// <summary>
    /// Holds the manual cleanup configuration only within one request, because ASP.NET creates a
    /// new page object per request. On postbacks it therefore starts null, and btnShowInfo_Click
    /// builds a fresh one.
    /// </summary>
    private CleanupConf _handCleanupConf;

    #endregion

    #region Служебные методы

    /// <summary>
    /// Настроить отображение.
    /// </summary>
    private void SetupUI()
    {
        // The header labels of the automatic section depend on chkAutomatic alone.
        this.lblADeleteHeader.Enabled = chkAutomatic.Checked;
        this.lblBatchSettingsDesc.Enabled = chkAutomatic.Checked;
        this.lblOlderHeader.Enabled = chkAutomatic.Checked;
        // Each manual category enables its own labels. For example, with only chkEventLog checked,
        // the two event-log labels and the shared summary labels turn on, while the batch and
        // report-data labels stay off.
        this.lblBatchsForDeleteDescription.Enabled = chkCompleteBatchs.Checked;
        this.lblCompleteBatchsCleanupLastDate.Enabled = chkCompleteBatchs.Checked;
        this.lblCompleteBatchsCount.Enabled = chkCompleteBatchs.Checked;
        // The shared summary labels are enabled when at least one of the three manual categories
        // is checked.
        this.lblCurrentState.Enabled = chkCompleteBatchs.Checked || chkEventLog.Checked || chkReportData.Checked;
        this.lblDataDelete.Enabled = chkCompleteBatchs.Checked || chkEventLog.Checked || chkReportData.Checked;
        this.lblDataSuffix.Enabled = chkCompleteBatchs.Checked || chkEventLog.Checked || chkReportData.Checked;
        this.lblErrorValue.Enabled = chkCompleteBatchs.Checked || chkEventLog.Checked || chkReportData.Checked;
        this.lblEventLogCleanupLastDate.Enabled = chkEventLog.Checked;
        this.lblEventLogDataCount.Enabled = chkEventLog.Checked;
        this.lblReportDataCleanupLastDate.Enabled = chkReportData.Checked;
        this.lblReportDataCount.Enabled = chkReportData.Checked;
        this.lbllastDeleteDate.Enabled = chkCompleteBatchs.Checked || chkEventLog.Checked || chkReportData.Checked;
    }

    #endregion

    #region Обработчики событий

    /// <summary>
    /// Загрузка страницы.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        // Values are loaded only on the first request. On postback the controls keep the state the
        // browser sent, and reloading here would overwrite the user's edits.
        if (!IsPostBack)
        {
            this._handCleanupConf = new CleanupConf();

            this.chkCompleteBatchs.Checked = this._handCleanupConf.ComputeBathsDelete;
            this.chkEventLog.Checked = this._handCleanupConf.ComputeEventLogDelete;
            this.chkReportData.Checked = this._handCleanupConf.ComputeReportDataDelete;
            // Enables the labels for the manual categories just loaded from the configuration.
            this.SetupUI();

            this.chkAutomatic.Checked = cleanupSettings.CheckForRun();
            this.chkAEventLog.Checked = (cleanupSettings.StatusEventsDelete == CleanupSettings.Activity.Enable);
            this.chkAReportData.Checked = (cleanupSettings.StatusReportDataDelete == CleanupSettings.Activity.Enable);
            this.oldDaysAEvents.DaysCount = cleanupSettings.ManagerDelete;
            this.oldDaysAReportData.DaysCount = cleanupSettings.ReportManagerDelete;
            // The manual age threshold comes from the configuration, while the two automatic
            // thresholds come from cleanupSettings.
            this.oldDaysCount.DaysCount = this._handCleanupConf.ComputeCleanlinessDays;

            UpdateLabels();
            // Runs again so the automatic-section labels match chkAutomatic, which was only set
            // after the first call.
            this.SetupUI();
        }
    }

    /// <summary>
    /// Включение/Выключенеи доступа к элементам страницы для ручной очистки данных.
    /// </summary>
    protected void chkCompleteBatchs_CheckedChanged(object sender, EventArgs e)
    {
        // The checkbox handlers only refresh label states; nothing is computed or stored until a
        // button is clicked.
        SetupUI();
    }

    protected void chkEventLog_CheckedChanged(object sender, EventArgs e)
    {
        SetupUI();
    }

    protected void chkReportData_CheckedChanged(object sender, EventArgs e)
    {
        SetupUI();
    }

    /// <summary>
    /// Доступ к автоматической очистке.
    /// </summary>
    protected void chkAutomatic_CheckedChanged(object sender, EventArgs e)
    {
        SetupUI();
    }

    /// <summary>
    /// Доступ к настройкам для очистки журнала событий.
    /// </summary>
    protected void chkAEventLog_CheckedChanged(object sender, EventArgs e)
    {
        SetupUI();
    }

    protected void chkAReportData_CheckedChanged(object sender, EventArgs e)
    {
        SetupUI();
    }

    /// <summary>
    /// Показать информацию о пакетах, сообщениях и данных отчетов для удаления.
    /// </summary>
    protected void btnShowInfo_Click(object sender, EventArgs e)
    {
        // The field is null on every postback, since only the first-load path of a different
        // request assigned it.
        if (this._handCleanupConf == null)
            this._handCleanupConf = new CleanupConf();
        this._handCleanupConf.ComputeBathsDelete = chkCompleteBatchs.Checked;
        this._handCleanupConf.ComputeEventLogDelete = chkEventLog.Checked;
        this._handCleanupConf.ComputeReportDataDelete = chkReportData.Checked;
        // The configuration now reflects the current checkboxes and day count, not the saved
        // values, so UpdateLabels works from what the user has selected.
        this._handCleanupConf.ComputeCleanlinessDays = oldDaysCount.DaysCount;

        UpdateLabels();
    }

    #endregion

    #region Автоматическая очистка БД

    #region Обработчики событий

    /// <summary>
    /// Кнопка - сохранить настройки (автоматическая очистка).
    /// </summary>
    protected void btnStore_Click(object sender, EventArgs e)
    {
        // 1. Автоматическая очистка
        // Включить/выключить запуск
        cleanupSettings.SwitchActivity(chkAutomatic.Checked);

        // Удаление журнала событий/данных отчетов: настроить время и включить/выключить.
        cleanupSettings.ManagerDelete = oldDaysAEvents.DaysCount;
        // Each day count is assigned before its on/off switch call, so the age and the flag are
        // written as a pair.
        cleanupSettings.SwitchMangerDelete(chkAEventLog.Checked);
        cleanupSettings.ReportManagerDelete = oldDaysAReportData.DaysCount;
        cleanupSettings.SwitchReportManagerDelete(chkAReportData.Checked);

        // Re-applies the label states after saving; the stored values are not read back into the
        // controls.
        this.SetupUI();
    }

    #endregion

    #endregion

}
