/*
 * Event-argument types that carry a filter id with a temporary flag, a filter id alone, or a
 * record count. Private setters fix the values at construction. AccountEventArgs carries no data.
 */
using System;

public class ApplyFilterEventArgs : EventArgs
{
    public ApplyFilterEventArgs(int filterId, bool isTemporary)
    {
        FilterId = filterId;
        IsTemporary = isTemporary;
    }

    public int FilterId { get; private set; }
    public bool IsTemporary { get; private set; }
}

public class FilterSelectedEventArgs : EventArgs
{
    public FilterSelectedEventArgs(int filterId)
    {
        FilterId = filterId;
    }

    public int FilterId { get; private set; }
}

public class SaveFilterEventArgs : EventArgs
{
    public SaveFilterEventArgs(int filterId, bool isTemporary)
    {
        FilterId = filterId;
        IsTemporary = isTemporary;
    }

    public int FilterId { get; private set; }
    public bool IsTemporary { get; private set; }
}

public class TableHeaderEventArgs : EventArgs
{
    public TableHeaderEventArgs(int recordCount)
    {
        RecordCount = recordCount;
    }

    public int RecordCount { get; private set; }
}

public class AccountEventArgs : EventArgs
{
}
