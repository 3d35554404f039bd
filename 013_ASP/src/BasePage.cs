using System;
using System.Globalization;
using System.Threading;
using System.Web.UI;

/// <summary>
/// Base of the console's pages: the interface language chosen by the user, the record-count
/// header of a table page and access to the page's local resources.
/// </summary>
public class BasePage : Page
{
    /// <summary>
    /// The record-count selector of a table page; a page without one returns null.
    /// </summary>
    protected virtual ITableHeader TableHeader
    {
        get { return null; }
    }

    protected override void InitializeCulture()
    {
        string culture = Configuration.CurrentCulture;
        if (!string.IsNullOrEmpty(culture))
        {
            CultureInfo info = new CultureInfo(culture);
            Thread.CurrentThread.CurrentUICulture = info;
            Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(info.Name);
        }
        base.InitializeCulture();
    }

    /// <summary>
    /// An error that a page does not handle itself is left to Application_Error, which shows the
    /// error page.
    /// </summary>
    protected virtual void Page_Error(object sender, EventArgs e)
    {
    }

    public string GetLocalResourceString(string id)
    {
        string res = null;
        try
        {
            res = (string)GetLocalResourceObject(id);
        }
        catch
        {
        }
        return res ?? string.Format("Resource not found {0}.", id);
    }
}
