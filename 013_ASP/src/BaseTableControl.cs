using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Data.SqlClient;

/// <summary>
/// Base class for all ascx files dealing with standard crud table
/// </summary>
public abstract class BaseTableControl : System.Web.UI.UserControl
{
    private bool _errorHandlerCalled = false;
    private bool _isBinding = false;

    protected abstract GridView CurrentView { get; }

    public string GetLocalResourceString(string id)
    {
        string res = "";

        try
        {
            // Both a lookup failure and a missing entry give the same placeholder text, so the
            // caller always receives a non-null string.
            res = (string)GetLocalResourceObject(id);
        }
        catch
        {
            res = string.Format("Resource not found {0}.", id);
        }

        if (res == null)
        {
            res = string.Format("Resource not found {0}.", id);
        }

        return res;
    }

    /// <summary>
    /// This event is raised when the Page object is loaded.
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Page_Load(Object sender, EventArgs e)
    {
        _errorHandlerCalled = false;
        _isBinding = false;

        if (hasErrorOnPage)
        {
            //Reset datasourceID
            CurrentView.DataSourceID = string.Empty;
            CurrentView.EmptyDataText = currentErrorText;
        }

        Page.Error += new EventHandler(this.Page_Error);
    }

    /// <summary>
    /// This event is raised each time an unhandled exception is thrown on the page.
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Page_Error(object sender, EventArgs e)
    {
        _errorHandlerCalled = true;

        Exception error = Server.GetLastError();

        // Only errors raised while a grid is binding are turned into a message, and only when none
        // is already stored, so a failure on the reloaded page is not caught again in a loop.
        if (_isBinding && !hasErrorOnPage)
        {
            if (error is SqlException)
            {
                currentErrorText = string.Format(ResourceHelper.LoadResString("MSG_ERR_SQL_EXCEPTION"), error.Message);
            }
            else if (error is OutOfMemoryException)
            {
                currentErrorText = string.Format(ResourceHelper.LoadResString("MSG_ERR_OUT_OF_MEMORY"), error.Message);
            }
            else
            {
                throw error;
            }

            // The flag and text are kept in session because the redirect discards all state held
            // by this control instance.
            hasErrorOnPage = true;
            Server.ClearError();

            // Redirecting to the same URL reloads the page; Page_Load then finds the stored flag,
            // detaches the grid from its data source and shows the stored text in its place.
            Response.Redirect(Request.Url.ToString());
        }
    }

    /// <summary>
    /// Handler for data bound event
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void DataBound(object sender, EventArgs e)
    {
        _isBinding = false;
    }

    protected void Selecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        // Set when the data source starts its select, so errors between here and DataBound count
        // as binding errors.
        _isBinding = true;
    }

    /// <summary>
    /// This event is raised when the Page object is unloaded.
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Page_Unload(object sender, EventArgs e)
    {
        // On the reload that shows the error, no handler runs, so the stored error is cleared here
        // at the end and the following request binds the grid normally again.
        if (!_errorHandlerCalled && hasErrorOnPage)
        {
            hasErrorOnPage = false;
            currentErrorText = String.Empty;
        }
    }

    private bool hasErrorOnPage
    {
        get
        {
            // Keys include the control ID so that several table controls in one session each keep
            // their own error state.
            object hasError = Page.Session["HasErrorOnPage" + ID];

            if (hasError == null)
            {
                return false;
            }

            return (bool)hasError;
        }
        set
        {
            Page.Session["HasErrorOnPage" + ID] = value;
        }
    }

    private string currentErrorText
    {
        get
        {
            object currentText = Page.Session["PageErrorText" + ID];

            if (currentText == null)
            {
                return String.Empty;
            }

            return (string)currentText;
        }
        set
        {
            Page.Session["PageErrorText" + ID] = value;
        }
    }
}
