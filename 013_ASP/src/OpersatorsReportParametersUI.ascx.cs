using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;


/// <summary>
/// Параметры отчета отчета
/// </summary>
public partial class OpersatorsReportParametersUI : System.Web.UI.UserControl
{
    /// <summary>
    /// Делегат для описания обработчика события - показать отчет по доступности площадок
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="newVal"></param>
    public delegate void ShowOperatorsReportEventHandler(object sender, OperatorsReportParameters newVal);
    /// <summary>
    /// Событие - показать отчет по доступности площадок
    /// </summary>
    public event ShowOperatorsReportEventHandler ShowReport;

    /// <summary>
    /// The setter ignores its value and always hides the checkbox.
    /// </summary>
    public bool CheckBoxErrorDeteilsShow 
    {
        get 
        {
            return chkFixErrorReport.Visible;
        }
        set 
        {
            chkFixErrorReport.Visible = false;
        }
    }

    /// <summary>
    /// Загрузка страницы
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Page_Load(object sender, EventArgs e)
    {}

    /// <summary>
    /// Событие - изменилс выбранный оператор
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void SelectedOperator_Change(object sender, string newSelectedValue)
    {
        // "-1" means no operator is chosen: the details option then refers to batches and the
        // corrected-errors option is hidden.
        if (newSelectedValue != "-1")
        {
            chkFixErrorReport.Visible = true;
            chkDetails.Text = ResourceHelper.LoadResString("MSG_OPERATORDOCUMENTDETAILS_REPORT_TITLE");
        }
        else
        {
            chkDetails.Text = ResourceHelper.LoadResString("MSG_OPERATORS_BATCHDETAILS_REPORT_TITLE");
            chkFixErrorReport.Visible = false;
        }
    }

    /// <summary>
    /// Кнопка "Hoказать отчет"
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void btnShowReport_Click(object sender, EventArgs e)
    {
        // проверяем на валидность введенные данные
        Page.Validate();

        // Nothing happens unless the whole page validates and something handles ShowReport.
        if (Page.IsValid && ShowReport != null)
        {
            // The corrected-errors flag is passed even while that box is hidden, so it keeps
            // whatever state it last had.
            OperatorsReportParameters opPar = new OperatorsReportParameters(DateIntervalSelector.DateFrom, DateIntervalSelector.DateTo,
                                     OperatorStageSelector.SelectedOperatorId, OperatorStageSelector.SelectedOperatorName,
                                     OperatorStageSelector.SelectedStageType, OperatorStageSelector.SelectedStageName, 
                                     chkDetails.Checked, chkFixErrorReport.Checked, projectSelector.ProjectId, projectSelector.ProjectName);
            ShowReport(this, opPar);
        }
    }
}
