/*
 * Shows productivity figures in a grid bound to a SqlDataSource whose connection string and
 * provider are set during Init. refreshDataSource fills four date parameters describing two
 * adjacent one-day windows that end now. RefreshData repeats that step before rebinding the grid.
 * The Selecting handler prepares the command parameters and lengthens the command timeout.
 */
using System;
using System.Web.UI.WebControls;

public class Productivity : BaseTableControl
{
    protected ASP.roundedheader_ascx roundedHeader;
    protected Label lblHeader;
    protected Panel Panel2;
    protected GridView productivityView;
    protected Panel Panel1;
    protected SqlDataSource productivitySource;

    public void RefreshData()
    {
        // Parameters are recomputed first, so the rebind queries windows ending at the current
        // time rather than at Init time.
        refreshDataSource();
        productivityView.DataBind();
    }

    /// <summary>
    /// Инициализация страницы.
    /// </summary>
    protected void Page_Init()
    {
        productivitySource.ConnectionString = Configuration.CurrentConnectionString;
        productivitySource.ProviderName = SqlDBManager.GetProviderName();

        refreshDataSource();
    }

    /// <summary>
    /// Выполняется перед запросом Select.
    /// </summary>
    /// <param name="sender"> Объект, вызвавший событие. </param>
    /// <param name="e"> Объект, хранящий информцию о событии. </param> 
    protected void Selecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // CommandTimeout is in seconds, so 1200 gives a query twenty minutes.
        e.Command.CommandTimeout = 1200;
    }

    #region Работа на таблицей данных

    /// <summary>
    /// Возвращает описание периода.
    /// </summary>
    protected string GetPeriodDescription(int period)
    {
        switch (period)
        {
            case 1:
                return ResourceHelper.LoadResString("MSG_CURRENT_DAY");
            case 2:
                return ResourceHelper.LoadResString("MSG_PREVIOUS_DAY");
            default:
                return string.Empty;
        }
    }

    /// <summary>
    /// Возвращает подсказку с интервалом периода.
    /// </summary>
    protected string GetPeriodToolTip(int period)
    {
        switch (period)
        {
            case 1:
                return string.Format("{0}-{1}", DateTime.Now.AddDays(-1), DateTime.Now);
            case 2:
                // Bounds come from fresh DateTime.Now calls formatted in the current culture. For
                // example, period 2 at 10:00 shows two days ago 10:00 to yesterday 10:00.
                return string.Format("{0}-{1}", DateTime.Now.AddDays(-2), DateTime.Now.AddDays(-1));
            default:
                return string.Empty;
        }
    }

    /// <summary>
    /// Возвращает текущий вид данных.
    /// </summary>
    protected override GridView CurrentView
    {
        get { return productivityView; }
    }


    #endregion

    #region Private methods
    /// <summary>
    /// Обновляет источник данных.
    /// </summary>
    private void refreshDataSource()
    {
        DateTime currentDate = DateTime.Now;
        // Example with now at 10:00:00: the current window runs from yesterday 10:00:01 to today
        // 10:00:00, and the previous window from two days ago 10:00:00 to yesterday 10:00:00. The
        // added second keeps yesterday 10:00:00 in the previous window only. Values are stored as
        // current-culture strings.
        productivitySource.SelectParameters["currentDateStart"].DefaultValue = currentDate.AddDays(-1).AddSeconds(1).ToString();
        productivitySource.SelectParameters["currentDateFinish"].DefaultValue = currentDate.ToString();

        productivitySource.SelectParameters["prevDateStart"].DefaultValue = currentDate.AddDays(-2).ToString();
        productivitySource.SelectParameters["prevDateFinish"].DefaultValue = currentDate.AddDays(-1).ToString();
    }
    #endregion
}
