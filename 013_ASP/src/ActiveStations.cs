#pragma warning disable 1591

/// <summary>
/// ActiveStations 控件类
/// </summary>
public class ActiveStations : BaseTableControl {
    
    /// <summary>
    /// roundedHeader 控件。
    /// </summary>
    /// <remarks>
    /// 自动生成的字段。
    /// 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    /// </remarks>
    protected global::ASP.roundedheader_ascx roundedHeader;
    /// <summary>
    /// Label1 控件。
    /// </summary>
    /// <remarks>
    /// 自动生成的字段。
    /// 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    /// </remarks>
    protected global::System.Web.UI.WebControls.Label Label1;
    /// <summary>
    /// LinkButton1 控件。
    /// </summary>
    /// <remarks>
    /// 自动生成的字段。
    /// 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    /// </remarks>
    protected global::System.Web.UI.WebControls.LinkButton LinkButton1;
    /// <summary>
    /// Panel2 控件。
    /// </summary>
    /// <remarks>
    /// 自动生成的字段。
    /// 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    /// </remarks>
    protected global::System.Web.UI.WebControls.Panel Panel2;
    /// <summary>
    /// stationsView 控件。
    /// </summary>
    /// <remarks>
    /// 自动生成的字段。
    /// 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    /// </remarks>
    protected global::System.Web.UI.WebControls.GridView stationsView;
    /// <summary>
    /// Panel1 控件。
    /// </summary>
    /// <remarks>
    /// 自动生成的字段。
    /// 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    /// </remarks>
    protected global::System.Web.UI.WebControls.Panel Panel1;
    /// <summary>
    /// stationsSource 控件。
    /// </summary>
    /// <remarks>
    /// 自动生成的字段。
    /// 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    /// </remarks>
    protected global::System.Web.UI.WebControls.SqlDataSource stationsSource;
    
    /// <summary>
    ///RefreshData - 刷新数据
    /// </summary>
    public void RefreshData() {
        // Rebinding makes the grid query stationsSource again, so the list shows the stations
        // active at this moment.
        stationsView.DataBind();
    }
    
    protected void Page_Init() {
        // The connection and provider are set at Init so they are in place before the grid first
        // binds and asks the source for data.
        stationsSource.ConnectionString = Configuration.CurrentConnectionString;
        stationsSource.ProviderName = SqlDBManager.GetProviderName();
        // Runs on every select, so Oracle parameter changes are applied to the command just before
        // each query, including page changes and each RefreshData call.
        stationsSource.Selecting += new global::System.Web.UI.WebControls.SqlDataSourceSelectingEventHandler(Selecting);
    }
    
    protected void Selecting(object sender, global::System.Web.UI.WebControls.SqlDataSourceSelectingEventArgs e) {
        // The parameter collection is adjusted in place on the command about to run; nothing is
        // returned.
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
    }
    
    /// <summary>
    /// Hands this grid to the base table control.
    /// </summary>
    protected override global::System.Web.UI.WebControls.GridView CurrentView {
        get {
            return stationsView;
        }
    }
}
#pragma warning restore 1591
