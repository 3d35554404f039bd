/// <summary>
/// Contracts for pages and controls. Filter-settings pages raise SaveFilter, hold a settable
/// FilterId and persist their settings. Filtered pages raise FilterSelected and ApplyFilter and
/// expose a read-only FilterId. Monitoring pages refresh data, report pages refresh filters, and
/// table headers raise ApplyRecordCount.
/// </summary>
public interface IFilterSettingsPage
{
    event SaveFilterEventHandler SaveFilter;

    int FilterId { get; set; }

    void SaveCurrentSettings();
}

public interface IFilteredPage
{
    event FilterSelectedEventHandler FilterSelected;
    event ApplyFilterEventHandler ApplyFilter;

    void DeleteFilter(int filterId);
    void UpdateFilterList(int filterId);

    SqlDBManager.FilterType FilterType { get; set; }
    int FilterId { get; }
    int EditingFilterId { get; }
}

public interface IMonitoringPage
{
    FCConstants.PageType PageType { get; }
    bool IsSortable { get; }

    void RefreshData();
}

public interface IReportPage
{
    SqlDBManager.FilterType FilterType { get; }

    void RefreshFilter();
}

public interface ITableHeader
{
    event ApplyRecordCountEventHandler ApplyRecordCount;

    string Text { get; set; }
    int RecordCount { get; set; }
}
