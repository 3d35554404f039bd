/*
 * Binds a grid of stages for the current project through a SqlDataSource. Page_Init sets the
 * connection string, provider and project id before any select runs. RefreshData takes the current
 * project id again and rebinds. The base class reaches the grid through CurrentView.
 */
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public class StagesBrief : BaseTableControl
{
	protected ASP.roundedheader_ascx roundedHeader;
	protected Label Label2;
	protected LinkButton btnMore;
	protected Panel Panel2;
	protected GridView stagesView;
	protected Panel Panel1;
	protected SqlDataSource stagesSource;

	public void RefreshData()
	{
		// The project id is read again here because it may have changed since Page_Init.
		stagesSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
		stagesView.DataBind();
	}

	protected void Page_Init()
	{
		stagesSource.ConnectionString = Configuration.CurrentConnectionString;
		stagesSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
		stagesSource.ProviderName = SqlDBManager.GetProviderName();
	}

	protected void Selecting(object sender, SqlDataSourceSelectingEventArgs e)
	{
		// Runs before every select so the command's parameters suit the configured provider.
		SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
		e.Command.CommandTimeout = 1200; // 20 minutes
	}

	protected override GridView CurrentView { get { return stagesView; } }
}
