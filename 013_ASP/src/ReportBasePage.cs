using System;
using System.Data;
using System.Text;
using System.Web.UI.WebControls;

/// <summary>
/// Summary description for ReportBasePage
/// </summary>
public abstract class ReportBasePage : BasePage, IReportPage
{
    #region Private Declarations

    // True, if the OnError handler was called
    private bool _errorHandlerCalled;

    protected abstract GridView CurrentView
    {
        get;
    }

    protected abstract ReportManager.ReportType ReportType
    {
        get;
    }

    #endregion

    #region Constructor(s)
    protected ReportBasePage() : base() { }
    #endregion

    #region Abstract Member Function(s)
    protected abstract void DoApplyFilter(FilterHelper filterHelper);
    #endregion

    #region Member Function(s)
    /// <summary>
    /// Gets the filter type
    /// </summary>
    /// <returns>The filter type of the derived report page</returns>
    public SqlDBManager.FilterType FilterType
    {
        get { return getFilterType(); }
    }

    /// <summary>
    /// If the master page is also a filter page, then this code refreshs the filter page
    /// to have it notice all the changes on the filter database
    /// </summary>
    public void RefreshFilter()
    {
        IFilteredPage filteredMasterPage = this.Master as IFilteredPage;
        if (filteredMasterPage != null)
        {
            // The master page reloads its filter list with the current filter selected, and the
            // grid is then filtered with it.
            filteredMasterPage.UpdateFilterList(Configuration.GetCurrentFilterId(FilterType));
            ApplyCurrentFilter();
        }
    }
    #endregion

    #region Protected Property(s)
    protected int TotalRowCount
    {
        get
        {
            // Returns -1 when nothing has been stored yet, which the CSV export treats as unset.
            object value = ViewState["TotalRowCount"];
            if (value == null)
                return -1;
            return (int)value;
        }
        set
        {
            ViewState["TotalRowCount"] = value;
        }
    }

    protected bool IsTemporaryFilter
    {
        get
        {
            // A temporary filter counts only when it was made for this page's filter type.
            if (Configuration.IsTemporaryFilterUsed == false)
                return false;

            return (Configuration.TemporaryFilterType == FilterType);
        }
    }
    #endregion

    #region Event(s)
    protected void Page_Init()
    {
        // Register to the filter selection events of the page
        _errorHandlerCalled = false;
        IFilteredPage filteredMasterPage = this.Master as IFilteredPage;
        if (filteredMasterPage != null)
        {
            // The master page raises ApplyFilter when the user picks a filter. It then works with
            // this page's filter type.
            filteredMasterPage.ApplyFilter += new ApplyFilterEventHandler(ApplyFilter);
            filteredMasterPage.FilterType = FilterType;
        }

        if (hasErrorOnPage == true)
        {
            // With a stored error the data source is detached, so the grid does not run the
            // failing query again and only shows the error text as its empty-data text.
            CurrentView.DataSourceID = string.Empty;
            CurrentView.EmptyDataText = currentErrorText;
        }

        IMonitoringPage monitoringPage = Page as IMonitoringPage;

        // The record-count selector is used only when a derived page supplies a TableHeader; the
        // base returns null.
        if (TableHeader != null)
        {
            if (monitoringPage != null)
            {
                // The page size comes from the saved record count for this page type, and the
                // header shows the same number.
                CurrentView.PageSize = Configuration.GetCurrentRecordCount(monitoringPage.PageType);
                TableHeader.RecordCount = CurrentView.PageSize;
            }
            TableHeader.ApplyRecordCount += new ApplyRecordCountEventHandler(ApplyRecordCount);
        }

        // The saved sort is applied only on the first load. On postbacks the GridView keeps its
        // own sort in view state.
        if (IsPostBack == false && monitoringPage != null && monitoringPage.IsSortable)
        {
            string currentSortExpression = Configuration.GetCurrentSortExpression(monitoringPage.PageType);
            int currentSortDirection = Configuration.GetCurrentSortDirection(monitoringPage.PageType);
            if (hasErrorOnPage == false)
            {
                // A direction of -1 or an empty expression means no saved sort, so the page type's
                // default is used.
                if (string.IsNullOrEmpty(currentSortExpression) == false &&
                    currentSortDirection != -1)
                {
                    CurrentView.Sort(currentSortExpression, (SortDirection)currentSortDirection);
                }
                else
                {
                    setDefaultSort(monitoringPage.PageType);
                }
            }
            else
            {
                CurrentView.EmptyDataText = currentErrorText;
            }
        }
    }

    /// <summary>
    /// OnUnload event of Page
    /// </summary>
    protected void Page_Unload(object sender, EventArgs e)
    {
        // reset error on page data
        if (_errorHandlerCalled == false && hasErrorOnPage == true)
        {
            // The flag is reset only on a request where Page_Error did not run. The request that
            // records an error and redirects keeps it. The reload after the redirect shows the
            // message in Page_Init, and is then the request that clears it.
            hasErrorOnPage = false;
            currentErrorText = string.Empty;
        }
    }

    protected void Page_Error(object sender, EventArgs e)
    {
        _errorHandlerCalled = true;

        Exception exception = Server.GetLastError();
        Exception innerException = exception.InnerException;

        // While a stored error is still pending, a further error is not recorded again, so the
        // first message stays until it has been shown.
        if (hasErrorOnPage == false)
        {
            if (exception is System.Data.SqlClient.SqlException)
            {
                currentErrorText = string.Format(ResourceHelper.LoadResString("MSG_ERR_SQL_EXCEPTION"),
                                                 exception.Message);
            }
            else if (innerException is System.Data.SqlClient.SqlException)
            {
                currentErrorText = string.Format(ResourceHelper.LoadResString("MSG_ERR_SQL_EXCEPTION"),
                                                 innerException.Message);
            }
            else if (exception is OutOfMemoryException)
            {
                currentErrorText = string.Format(ResourceHelper.LoadResString("MSG_ERR_OUT_OF_MEMORY"),
                                                 exception.Message);
            }
            else
            {
                // Errors other than SQL or out-of-memory go to the base handler and never set the
                // session flag.
                base.Page_Error(sender, e);
                return;
            }

            hasErrorOnPage = true;

            // The error is cleared before the redirect so ASP.NET does not show its own error
            // page. The same URL is then loaded again and shows currentErrorText inside the grid.
            Server.ClearError();
            Response.Redirect(Request.Url.ToString());
        }
    }

    protected void ApplyFilter(object sender, ApplyFilterEventArgs e)
    {
        FilterHelper filterHelper = new FilterHelper(e.FilterId, e.IsTemporary, FilterType);
        DoApplyFilter(filterHelper);
    }

    protected void ApplyCurrentFilter()
    {
        // The saved current filter is applied, marked temporary only when the temporary filter
        // belongs to this filter type.
        int currentFilterId = Configuration.GetCurrentFilterId(FilterType);
        FilterHelper filterHelper = new FilterHelper(currentFilterId, IsTemporaryFilter, FilterType);
        DoApplyFilter(filterHelper);
    }

    /// <summary>
    /// Called when print version is clicked. Opens the print version page 
    /// in a new window.
    /// </summary>
    protected void PrintVersion(object sender, EventArgs e)
    {
        // The print page gets the temporary flag and the report type as an integer.
        string parameters = "?IsTemporary={0}&ReportType={1}";
        bool isTemporary = IsTemporaryFilter;
        parameters = string.Format(parameters, isTemporary.ToString(), (int)ReportType);

        ClientScript.RegisterStartupScript(this.GetType(),
                                           "OpenPrintVersion",
                                           "<script>window.open(\"PrintVersion.aspx" + parameters + "\")</script>");
    }

    protected void Save(object sender, EventArgs e)
    {
        saveGridViewToCSV(CurrentView);
    }

    protected void RowCreated(object sender, GridViewRowEventArgs e)
    {
        if (e.Row.RowType == DataControlRowType.Header)
            addSortingSymbol(CurrentView, e.Row);
    }

    /// <summary>
    /// This event handler is called just before executing the data source 
    /// command. 
    /// It sets the command timout
    /// </summary>
    protected void DataSelecting(object sender, SqlDataSourceCommandEventArgs e)
    {
        int timeout = Configuration.DefaultCommandTimeout;
        // -1 means no configured timeout, so the command keeps its default.
        if (timeout != -1)
            e.Command.CommandTimeout = timeout;
    }

    protected void ViewSorted(object sender, EventArgs e)
    {
        IMonitoringPage monitoringPage = Page as IMonitoringPage;
        if (monitoringPage != null)
        {
            Configuration.SetCurrentSortExpression(monitoringPage.PageType, CurrentView.SortExpression);
            // The sort is saved per page type so the next first load can restore it in Page_Init.
            Configuration.SetCurrentSortDirection(monitoringPage.PageType, (int)CurrentView.SortDirection);
        }
    }

    /// <summary>
    /// This method is called when the number of record changes. It 
    /// update the pagesize keeping the index of the row constant 
    /// (this means on the page, the user still gets the data the user 
    /// currently is watching)
    /// </summary>
    protected void ApplyRecordCount(object sender, TableHeaderEventArgs e)
    {
        // The index of the first visible row is kept across the size change. For example, page 3
        // at 20 rows starts at row 60; with 50 rows per page, 60 / 50 gives page 1, which shows
        // rows 50 to 99 and still contains row 60.
        int rowIndex = CurrentView.PageIndex * CurrentView.PageSize;
        CurrentView.PageSize = e.RecordCount;
        CurrentView.PageIndex = rowIndex / CurrentView.PageSize;
        // Update the GridView to have the records displayed
        CurrentView.DataBind();

        IMonitoringPage monitoringPage = Page as IMonitoringPage;
        if (monitoringPage != null)
        {
            // Update the selected option
            Configuration.SetCurrentRecordCount(monitoringPage.PageType, e.RecordCount);
        }
    }
    #endregion

    #region Helper Member Function(s)
    /// <summary>
    /// This function add a sorting symbol to table header. The 
    /// direction of the symbol depends on the current sorting 
    /// direction
    /// </summary>
    private void addSortingSymbol(GridView grid, GridViewRow row)
    {
        Image image = new Image();
        image.ImageUrl = ((grid.SortDirection == SortDirection.Ascending) ?
                                "Images/arrow_up.gif" : "Images/arrow_down.gif");

        for (int i = 0; i < grid.Columns.Count; i++)
        {
            string currentHeader = grid.Columns[i].SortExpression;
            if (string.IsNullOrEmpty(currentHeader) == false &&
                currentHeader == grid.SortExpression)
            {
                row.Cells[i].Controls.Add(image);
                break;
            }
        }
    }

    /// <summary>
    /// This function update the specified parameter on sqldatasource according to
    /// passed parameters.
    /// </summary>
    protected void UpdateSelectParameter(SqlDataSource dataSource, string name, string value, TypeCode type)
    {
        if (string.IsNullOrEmpty(value))
        {
            // An empty or null value makes the parameter a DBNull, so the query receives NULL, as
            // with no filter, and DefaultValue is left untouched.
            dataSource.SelectParameters[name].Type = TypeCode.DBNull;
        }
        else
        {
            dataSource.SelectParameters[name].Type = type;
            dataSource.SelectParameters[name].DefaultValue = value;
        }
    }

    /// <summary>
    /// This function update the specified parameter on objectdatasource according to
    /// passed parameters.
    /// </summary>
    protected void UpdateSelectParameter(ObjectDataSource dataSource, string name, string value, TypeCode type)
    {
        if (string.IsNullOrEmpty(value))
        {
            // An empty or null value makes the parameter a DBNull, so the select method receives
            // null and DefaultValue is left untouched.
            dataSource.SelectParameters[name].Type = TypeCode.DBNull;
        }
        else
        {
            dataSource.SelectParameters[name].Type = type;
            dataSource.SelectParameters[name].DefaultValue = value;
        }
    }

    /// <summary>
    /// Derived pages can override this to export something other than the rendered cell text.
    /// </summary>
    protected virtual string GetGridViewCellText(GridViewRow row, int i)
    {
        return row.Cells[i].Text;
    }

    /// <summary>
    /// OnGetTableHeader method of Page
    /// </summary>
    protected virtual ITableHeader TableHeader
    {
        get { return null; }
    }

    /// <summary>
    /// OnGetHasErrorOnPage method of Page
    /// </summary>
    private bool hasErrorOnPage
    {
        set
        {
            Session["HasErrorOnPage"] = value;
        }
        get
        {

            // The value is kept in session, not view state, so it survives the redirect done by
            // Page_Error. A missing entry counts as false.
            object hasError = Session["HasErrorOnPage"];
            return (hasError == null ? false : (bool)hasError);
        }
    }

    /// <summary>
    /// OnGetCurrentErrorText method of Event Log Page
    /// </summary>
    private string currentErrorText
    {
        set
        {
            Session["PageErrorText"] = value;
        }
        get
        {
            // A missing entry reads as an empty string.
            object currentErrorText = Session["PageErrorText"];
            return (currentErrorText == null ? string.Empty : (string)currentErrorText);
        }
    }

    /// <summary>
    /// This function maps the page types to the filter types and returns 
    /// the corresponding filter type
    /// </summary>
    /// <returns>Filter type</returns>
    private SqlDBManager.FilterType getFilterType()
    {
        IMonitoringPage monitoringPage = this.Page as IMonitoringPage;
        // Only pages that implement IMonitoringPage have a filter type.
        Utility.Assert(monitoringPage != null, "MSG_ERR_NON_IMONITORING_PAGE");
        
        switch (monitoringPage.PageType)
        {
            case FCConstants.PageType.Batch: return SqlDBManager.FilterType.Batch;
            case FCConstants.PageType.Task: return SqlDBManager.FilterType.Task;
            case FCConstants.PageType.Session: return SqlDBManager.FilterType.Session;
            case FCConstants.PageType.SessionStatistics: return SqlDBManager.FilterType.None;
            case FCConstants.PageType.EventLog: return SqlDBManager.FilterType.EventLog;
            case FCConstants.PageType.ErrorLog: return SqlDBManager.FilterType.ErrorLog;
            case FCConstants.PageType.BatchGeneral: return SqlDBManager.FilterType.BatchGeneral;
            case FCConstants.PageType.Corrector: return SqlDBManager.FilterType.Corrector;
            case FCConstants.PageType.CorrectorGeneral: return SqlDBManager.FilterType.CorrectorGeneral;
            case FCConstants.PageType.Verificator: return SqlDBManager.FilterType.Verificator;
            case FCConstants.PageType.VerificatorGeneral: return SqlDBManager.FilterType.VerificatorGeneral;
            // This page type breaks out of the switch and reaches the invalid-page-type assert
            // below.
            case FCConstants.PageType.BatchCorrected: break;
            case FCConstants.PageType.BatchClosed: return SqlDBManager.FilterType.None;
            case FCConstants.PageType.ReworkPagesStatistic: break;
            case FCConstants.PageType.FullScanner: return SqlDBManager.FilterType.FullScanner;
            case FCConstants.PageType.VerificatorBatch: return SqlDBManager.FilterType.VerificatorBatch;
            case FCConstants.PageType.SLABatchs: return SqlDBManager.FilterType.SLABatchs;
        }

        // Reached for page types not mapped above; None is returned after the assert.
        Utility.Assert(false, "MSG_ERR_INVALID_PAGE_TYPE");
        return SqlDBManager.FilterType.None;
    }

    private void setDefaultSort(FCConstants.PageType pageType)
    {
        switch (pageType)
        {
            case FCConstants.PageType.Task:
                CurrentView.Sort("Id", SortDirection.Descending);
                break;
            // Session pages get no default sort.
            case FCConstants.PageType.Session:
            case FCConstants.PageType.SessionStatistics:
                break;
            case FCConstants.PageType.ErrorLog:
                CurrentView.Sort("Id", SortDirection.Descending);
                break;
            case FCConstants.PageType.EventLog:
                CurrentView.Sort("EventLog.Date", SortDirection.Descending);
                break;
        }
    }

    /// <summary>
    /// This function gets the grid view content, upload it to the client machine and then makes the response end
    /// </summary>
    /// <param name="view">The grid view which its content should be saved</param>
    private void saveGridViewToCSV(GridView view)
    {
        // If we have some rows in the grid then 
        if (view.Rows.Count > 0)
        {
            string csvText = getCSVText(view);
            transmitToClient(csvText);
        }
    }

    /// <summary>
    /// This function gets all the content of the specified grid view and returns it as a csv text
    /// </summary>
    /// <param name="view">View to convert to csv</param>
    /// <returns>String representation of the view in csv format</returns>
    private string getCSVText(GridView view)
    {
        StringBuilder csv = new StringBuilder();

        // Get the current html of grid header and convert it to text
        string headerRowText = getHeaderRowTextForCSV(view.HeaderRow);
        csv.AppendLine(headerRowText);

        int pageSize = view.PageSize;
        int pageIndex = view.PageIndex;
        // If total row count has been set and is positive, in such a case if we use pageSize for the data, the table 
        // that will be returned to the user will contain page size number of rows. (while the total row count is totalRowCount)
        if (TotalRowCount != -1)
        {
            view.PageSize = TotalRowCount;
            view.PageIndex = 0;
        }
        // otherwise data it self is paged and there is no need to page it
        else
            view.AllowPaging = false;

        // Rebind the data and get the row count 
        view.DataBind();
        foreach (GridViewRow row in view.Rows)
        {
            string rowText = getDataRowTextForCSV(view, row);
            csv.AppendLine(rowText);
        }

        // If we had set total row count in view state for generating report 
        if (TotalRowCount != -1)
        {
            view.PageSize = pageSize;
            view.PageIndex = pageIndex;
        }
        else
            view.AllowPaging = true;

        return csv.ToString();
    }

    /// <summary>
    /// This function gets a row, builds its content with ; instead of tabs and returns it
    /// </summary>
    /// <param name="view">The grid view which row belongs to it</param>
    /// <param name="row">Which is to be converted to csv text</param>
    /// <returns>Row texts separated by ; instead of tabs</returns>
    private string getDataRowTextForCSV(GridView view, GridViewRow row)
    {
        // add the text for the row
        string rowText = string.Empty;
        for (int i = 0; i < view.Columns.Count; i++)
        {
            // The separator is added before every cell except the first, so empty cells keep
            // their column position.
            rowText += (i > 0) ? ";" : string.Empty;

            string text = GetGridViewCellText(row, i);
            // GridView renders an empty cell as "&nbsp;", which must not reach the CSV.
            text = (text != "&nbsp;") ? text : string.Empty;

            // A value containing the ';' separator is wrapped in double quotes so it stays one
            // field.
            if (text.IndexOf(";", 0, StringComparison.InvariantCultureIgnoreCase) >= 0)
                text = string.Format("\"{0}\"", text);

            rowText += text;
        }

        return rowText;
    }

    /// <summary>
    /// This function gets the header row of a grid view and returns it as a text
    /// </summary>
    /// <param name="row">The header row which is to be converted</param>
    /// <returns>header text</returns>
    private string getHeaderRowTextForCSV(GridViewRow row)
    {
        // get text row for the header
        string headerRowText = string.Empty;
        foreach (TableCell cell in row.Cells)
        {
            // Every header cell is expected to be a DataControlFieldCell; the header text comes
            // from the column definition, not from the rendered cell, so the sort image is not
            // included.
            string text = ((DataControlFieldCell)cell).ContainingField.HeaderText;

            if (cell != row.Cells[0])
                headerRowText += ";";

            headerRowText += text;
        }

        return headerRowText;
    }

    /// <summary>
    /// This function gets a text and with the help of response object sends it to client machine
    /// </summary>
    /// <param name="text">Text to be sent to the client machine</param>
    private void transmitToClient(string text)
    {
        Response.Clear();
        Response.ClearContent();
        Response.AppendHeader("Content-Disposition", "attachment; filename=report.csv");
        Response.Charset = "";
        Response.ContentType = "application/vnd.csv";
        Response.ContentEncoding = System.Text.Encoding.UTF8;

        // These bytes go out ahead of the CSV text as a preamble matching the UTF-8 content
        // encoding set above.
        byte[] preamble = new byte[] { 0xEF, 0xBB, 0xBF };
        string utf8preamble = System.Text.Encoding.UTF8.GetString(preamble);

        Response.Write(utf8preamble + text);
        // Response.End stops the page here, so the grid is never rendered into this response and
        // the download holds only the CSV.
        Response.End();
    }

    #endregion
}
