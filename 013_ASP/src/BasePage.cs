using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Globalization;
using System.Threading;
using System.Web.UI;
using System.Web.UI.WebControls;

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

    private readonly HashSet<SqlDataSource> _dbNullSources = new HashSet<SqlDataSource>();
    private readonly HashSet<GridView> _grids = new HashSet<GridView>();
    private readonly HashSet<ObjectDataSource> _objectSources = new HashSet<ObjectDataSource>();

    /// <summary>
    /// Mono converts the default value of a DBNull parameter to DBNull and fails when there is one
    /// (a filter value set before); the value counts for nothing then, so it is dropped.
    /// </summary>
    private static void forgetDbNullDefaults(ParameterCollection parameters)
    {
        parameters.ParametersChanged += delegate(object sender, EventArgs e)
        {
            foreach (Parameter parameter in parameters)
                if (parameter.Type == TypeCode.DBNull && parameter.DefaultValue != null)
                    parameter.DefaultValue = null;
        };
    }

    /// <summary>
    /// A select parameter that a page sets to TypeCode.DBNull (ReportBasePage.UpdateSelectParameter,
    /// "no filter") is sent as DBNull. Mono's Parameter gives null for it, and the data source would
    /// then cancel the select (CancelSelectOnNullParameter) and show an empty table.
    /// </summary>
    protected override void OnInitComplete(EventArgs e)
    {
        base.OnInitComplete(e);
        hookDataSources(this);
    }

    protected override void OnLoadComplete(EventArgs e)
    {
        hookDataSources(this);
        base.OnLoadComplete(e);
    }

    private void hookDataSources(Control parent)
    {
        foreach (Control child in parent.Controls)
        {
            SqlDataSource source = child as SqlDataSource;
            if (source != null && _dbNullSources.Add(source))
            {
                source.Selecting += delegate(object sender, SqlDataSourceSelectingEventArgs e) { sendDbNullParameters(source, e); };
                forgetDbNullDefaults(source.SelectParameters);
            }
            ObjectDataSource objectSource = child as ObjectDataSource;
            if (objectSource != null && _objectSources.Add(objectSource))
                forgetDbNullDefaults(objectSource.SelectParameters);
            GridView grid = child as GridView;
            if (grid != null && _grids.Add(grid))
                grid.DataBinding += delegate(object sender, EventArgs e) { forgetBoundProperties(grid); };
            // the children of data-bound and composite controls (repeaters and data lists too) would be made
            // (and bound) by asking for them: before view state is loaded, a repeater would come back empty
            if (!(child is BaseDataBoundControl) && !(child is CompositeControl) && !(child is Repeater) && !(child is BaseDataList))
                hookDataSources(child);
        }
    }

    private static void sendDbNullParameters(SqlDataSource source, SqlDataSourceSelectingEventArgs e)
    {
        foreach (Parameter parameter in source.SelectParameters)
        {
            if (parameter.Type != TypeCode.DBNull)
                continue;
            foreach (DbParameter commandParameter in e.Command.Parameters)
                if (commandParameter.Value == null && commandParameter.ParameterName.TrimStart('@', ':').Equals(parameter.Name, StringComparison.OrdinalIgnoreCase))
                    commandParameter.Value = DBNull.Value;
        }
    }

    /// <summary>
    /// A grid bound twice in one request (the CSV export binds it again to all rows) gets a new
    /// table; Mono's ButtonField keeps the property of the first table's column and fails on the
    /// second, so the kept property is dropped before each binding.
    /// </summary>
    private static void forgetBoundProperties(GridView grid)
    {
        foreach (DataControlField field in grid.Columns)
        {
            if (!(field is ButtonField))
                continue;
            foreach (System.Reflection.FieldInfo info in typeof(ButtonField).GetFields(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic))
                if (typeof(System.ComponentModel.PropertyDescriptor).IsAssignableFrom(info.FieldType))
                    info.SetValue(field, null);
        }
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
