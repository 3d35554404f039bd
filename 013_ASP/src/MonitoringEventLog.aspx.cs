/*
 * Code-behind for an event-log monitoring page that shows events in a GridView fed by an
 * ObjectDataSource. On the first request it loads the project id and connection string from
 * Configuration into the data source, applies the current filter and hides the delete-all button
 * for users without admin permission. RefreshData sets those two parameters again and rebinds.
 * DoApplyFilter copies each filter setting into a typed select parameter, DataSelected keeps an
 * integer result as TotalRowCount, and GetGridViewCellText gives the base page the text of a cell,
 * mostly read from template labels.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Data.SqlClient;


public partial class MonitoringEventLog : ReportBasePage, IMonitoringPage
{
	public void RefreshData()
	{
		// The parameters are set before every bind, so the select uses the project and connection
		// string current at refresh time.
		eventsSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
		eventsSource.SelectParameters["connString"].DefaultValue = Configuration.CurrentConnectionString;

		eventsView.DataBind();
	}
	
	public FCConstants.PageType PageType
	{
		get { return FCConstants.PageType.Events; }
	}
	
	public bool IsSortable
	{
		get
		{
			return true;
		}
	}

	protected void Page_Load(object sender, EventArgs e)
    {
		// This setup runs only on the first request, not on postbacks.
		if (!IsPostBack)
		{
			SqlDBManager.IsFullNamesListInitialized = false;

			Configuration.CurrentMenuItem = "MonitoringItem";

			eventsSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
			eventsSource.SelectParameters["connString"].DefaultValue = Configuration.CurrentConnectionString;

			ApplyCurrentFilter();

			if (!SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId))
			{
				// Users without admin permission do not see the delete-all button.
				btnDeleteAll.Visible = false;
			}
		}
	}

	/// <summary>
	/// The enum order must match the grid's column order, because GetGridViewCellText casts the
	/// column index straight to this enum; for example, index 3 becomes Comment and is read from
	/// lblComment.
	/// </summary>
	private enum EventViewColumnIndex
	{
		Id = 0,
		Date,
		Type,
		Comment,
		UserName,
		Workstation,
		Role,
		BatchId,
		BatchName,
		StageFrom,
		StageTo
	}

	protected void DeleteAll(object sender, EventArgs e)
	{
		// No rows are deleted here; the request is only sent on to CleanUp.aspx.
		Response.Redirect("CleanUp.aspx");
	}

	protected void DataSelected(object sender, ObjectDataSourceStatusEventArgs e)
	{
		// Only an int result is taken as the total row count, and any other return value is
		// ignored.
		if (e.ReturnValue is int)
		{
			TotalRowCount = (int)e.ReturnValue;
		}
	}

	protected override ReportManager.ReportType ReportType
	{
		get { return ReportManager.ReportType.EventLog; }
	}

	protected override GridView CurrentView
	{
		get { return eventsView; }
	}

	protected override ITableHeader TableHeader
	{
		get
		{
			return tableHeader;
		}
	}

	protected override string GetGridViewCellText(GridViewRow row, int i)
	{
		EventViewColumnIndex index = (EventViewColumnIndex)i;
		// Workstation, BatchName and unlisted indexes use the cell's own text, while the other
		// columns keep their text in a Label found by ID.
		switch (index)
		{
			case EventViewColumnIndex.Date:
				return ((Label)(row.FindControl("lblDate"))).Text;
			case EventViewColumnIndex.Type:
				return ((Label)(row.FindControl("lblType"))).Text;
			case EventViewColumnIndex.Comment:
				return ((Label)(row.FindControl("lblComment"))).Text;
			case EventViewColumnIndex.UserName:
				return ((Label)(row.FindControl("lblUserName"))).Text;
			case EventViewColumnIndex.Workstation:
				break;
			case EventViewColumnIndex.Role:
				return ((Label)(row.FindControl("lblRole"))).Text;
			case EventViewColumnIndex.BatchId:
				return ((Label)(row.FindControl("lblBatchId"))).Text;
			case EventViewColumnIndex.BatchName:
				return row.Cells[i].Text;
			case EventViewColumnIndex.StageFrom:
				return ((Label)(row.FindControl("lblStageFrom"))).Text;
			case EventViewColumnIndex.StageTo:
				return ((Label)(row.FindControl("lblStageTo"))).Text;
			default:
				break;
		}
		return row.Cells[i].Text;
	}

	protected override void DoApplyFilter(FilterHelper filterHelper)
	{
		string type = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.EventType);
		string dateFrom = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
		string dateTo = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
		string operatr = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
		string roleType = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);
		string projectAssociate = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.ProjectAssociate);
		string batchId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchId);
		string docId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.DocumentId);

		// Each value is given a type code, so dates bind as DateTime and ids as Int32; the
		// Operator setting fills the userId parameter.
		UpdateSelectParameter(eventsSource, "eventType", type, TypeCode.String);
		UpdateSelectParameter(eventsSource, "dateFrom", dateFrom, TypeCode.DateTime);
		UpdateSelectParameter(eventsSource, "dateTo", dateTo, TypeCode.DateTime);
		UpdateSelectParameter(eventsSource, "userId", operatr, TypeCode.Int32);
		UpdateSelectParameter(eventsSource, "roleType", roleType, TypeCode.Int32);
		UpdateSelectParameter(eventsSource, "projectAssociate", projectAssociate, TypeCode.Int32);
		UpdateSelectParameter(eventsSource, "batchId", batchId, TypeCode.Int32);
		UpdateSelectParameter(eventsSource, "documentId", docId, TypeCode.Int32);
	}
}
