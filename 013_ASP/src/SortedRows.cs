using System.Collections.Generic;
using System.Data;

/// <summary>
/// Data methods for the ObjectDataSources of the event log (EventLog.aspx) and the batches grid
/// (MonitoringBatches.aspx). SqlDBManager.GetSortedEvents/GetSortedBatches sort and page in the database;
/// Mono's ObjectDataSource would sort the returned DataTable again by the grid's sort expression
/// ("EventLog.Date", "vBatches.Name": columns of the query, not of the result), so the rows are handed on as a list.
/// </summary>
public static class SortedRows
{
    public static List<DataRowView> GetSortedEvents(string connString, string projectId, object eventType, object userId, object roleType,
        object dateFrom, object dateTo, object batchId, object documentId, object projectAssociate, int startRow, int rowCount, string sortExpr)
    {
        DataTable table = SqlDBManager.GetSortedEvents(connString, projectId, eventType, userId, roleType, dateFrom, dateTo,
            batchId, documentId, projectAssociate, startRow, rowCount, sortExpr);
        return new List<DataRowView>(table.DefaultView.Cast());
    }

    public static int GetEventsCount(string connString, string projectId, object eventType, object userId, object roleType,
        object dateFrom, object dateTo, object batchId, object documentId, object projectAssociate)
    {
        return SqlDBManager.GetEventsCount(connString, projectId, eventType, userId, roleType, dateFrom, dateTo, batchId, documentId, projectAssociate);
    }

    public static List<DataRowView> GetSortedBatches(string connString, string projectId, object batchTypeId, object priority,
        object stageType, object dateFrom, object dateTo, object batchName, object operatorId, int startRow, int rowCount, string sortExpr)
    {
        DataTable table = SqlDBManager.GetSortedBatches(connString, projectId, batchTypeId, priority, stageType, dateFrom, dateTo,
            batchName, operatorId, startRow, rowCount, sortExpr);
        return new List<DataRowView>(table.DefaultView.Cast());
    }

    public static int GetBatchesCount(string connString, string projectId, object batchTypeId, object priority,
        object stageType, object dateFrom, object dateTo, object batchName, object operatorId)
    {
        return SqlDBManager.GetBatchesCount(connString, projectId, batchTypeId, priority, stageType, dateFrom, dateTo, batchName, operatorId);
    }

    private static IEnumerable<DataRowView> Cast(this DataView view)
    {
        foreach (DataRowView row in view)
            yield return row;
    }
}
