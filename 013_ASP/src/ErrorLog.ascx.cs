/*
 * Shows the current project's errors from the last 24 hours in a grid fed by a SQL data source,
 * with a label giving their count. Page_Init sets the connection, provider, project and time
 * window, and RefreshData sets the project and window again before rebinding the grid. Selecting
 * adjusts every command's parameters and timeout just before it runs.
 */
using System;

public partial class ErrorLog : BaseTableControl
{
    #region Public methods

    public void RefreshData()
    {
        // The project id is read again on each refresh, so the grid follows its value at that
        // moment rather than at init.
        errorsSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();

        // The window must be reset before DataBind, so the query runs with the new range.
        refreshDataSourceAndErrorCount();

        errorsView.DataBind();
    }  

    #endregion Public methods

    #region Event handlers

    protected void Page_Init()
    {
        errorsSource.ConnectionString = Configuration.CurrentConnectionString;
        errorsSource.ProviderName = SqlDBManager.GetProviderName();

        errorsSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
        
        refreshDataSourceAndErrorCount();
    }

    protected void Selecting(object sender, System.Web.UI.WebControls.SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // The timeout is in seconds, so 1200 allows twenty minutes.
        e.Command.CommandTimeout = 1200;
    }

    #endregion Event handlers

    #region Private methods

    private void refreshDataSourceAndErrorCount()
    {
        // A single timeTo feeds both the grid parameters and the count query, so both cover the
        // same window; at 10:00 it runs from 10:00 the day before to 10:00 now.
        DateTime timeTo = DateTime.Now;

        errorsSource.SelectParameters["dateFrom"].DefaultValue = timeTo.AddDays(-1).ToString();
        errorsSource.SelectParameters["dateTo"].DefaultValue = timeTo.ToString();

        int errCount = SqlDBManager.GetErrorsCount(Configuration.CurrentConnectionString, 
                                                   Configuration.CurrentProjectId, 
                                                   timeTo.AddDays(-1).ToString(), 
                                                   timeTo.ToString());
        // A count of zero shows a local resource message instead of the formatted count.
        if (errCount > 0)
        {
            lblErrorsCount.Text = string.Format(ResourceHelper.LoadResString("MSG_ERRORS_COUNT_DURING_LATEST_DAY"), errCount);
        }
        else
        {
            lblErrorsCount.Text = (String)GetLocalResourceObject("MSG_NO_ERRORS");
        }
    }

    #endregion Private methods

    #region Protected methods

    protected override System.Web.UI.WebControls.GridView CurrentView
    {
        get { return errorsView; }
    }

    #endregion Protected methods
}
