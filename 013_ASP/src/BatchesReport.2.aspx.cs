/*
 * Supplies the batch report's settings to ReportBasePage: its report type, the batchesView grid,
 * no table header, an empty string as the text of every cell and a filter step that does nothing.
 * DataSelecting adjusts the command before the data source runs its query.
 */
using System;
using System.Web.UI;
using System.Web.UI.WebControls;

/// <summary>
/// Отчет об обработке пакетов комплекса
/// </summary>
public partial class BatchesReport : ReportBasePage
{
    protected override ReportManager.ReportType ReportType
    {
        get { return ReportManager.ReportType.BatchesReport; }
    }

    protected override GridView CurrentView
    {
        get { return batchesView; }
    }

    protected override ITableHeader TableHeader
    {
        get { return null; }
    }

    protected void DataSelecting(Object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // CommandTimeout is in seconds, so the query may run up to 20 minutes.
        e.Command.CommandTimeout = 1200;
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        return string.Empty;
    }

    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
    }
}
