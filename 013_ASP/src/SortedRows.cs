using System.Collections.Generic;
using System.Data;

/// <summary>
/// Data methods for the event log's ObjectDataSource (EventLog.aspx). SqlDBManager.GetSortedEvents
/// sorts and pages in the database; Mono's ObjectDataSource would sort the returned DataTable again
/// by the grid's sort expression ("EventLog.Date", a column of the query, not of the result), so the
/// rows are handed on as a list.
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

    private static IEnumerable<DataRowView> Cast(this DataView view)
    {
        foreach (DataRowView row in view)
            yield return row;
    }
}
