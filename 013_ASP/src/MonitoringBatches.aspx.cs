/*
 * Lists batches for the current project through an object data source, lets users with admin
 * permission tick rows and delete those batches, and opens the document page for a batch. The
 * projectId and connString select parameters are set on the first request, and RefreshData sets
 * projectId again before every rebind. When the select returns an int, DataSelected stores it as
 * the total row count and writes it into the table header. Delete checks admin permission again
 * and deletes each ticked batch by its "BatchId" key. It collects per-batch failures and exception
 * text into one client alert and then rebinds. RowCreated, GetGridViewCellText and DoApplyFilter
 * serve the same roles as on the sessions page, with this page's columns and filters.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Configuration;
using System.Linq;
using System.Text;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.Services.Protocols;

public partial class MonitoringBatches : ReportBasePage, IMonitoringPage
{

    #region controls' names

    /// <summary>
    /// RowCommand compares e.CommandName with this value, so it must match the CommandName set on
    /// the documents button in the grid markup.
    /// </summary>
    private const string ShowDocumentsCommand = "BatchDocuments";                                    // command name of show batch documents button in batch grid

    /// <summary>
    /// RowCreated, Delete and isBatchesChecked all look up the row checkbox by this ID.
    /// </summary>
    private const string DeleteCheckboxId = "chkDelete";
    private const string SelectAllCheckboxId = "chkSelectAll";

    #endregion

    #region constants

    /// <summary>
    /// Each value is a grid column position, and GetGridViewCellText casts a column index to this
    /// enum, so the member order must follow the grid's column order.
    /// </summary>
    private enum BatchViewColumnIndex
    {
        DeleteCheckBox = 0,
        Id,
        Name,
        Type,
        CreationDate,
        Priority,
        Stage,
        DocPageCount,
        AssemblingError,
        ProcessingError,
        RuleError,
        RuleWarning
    }

    #endregion

    #region Private members

    /// <summary>
    /// Updates the table header with the number of batches in the currently used filter
    /// </summary>
    /// <param name="batchCount">Number of batches matching the applied filter</param>
    private void updateTableHeaderText(int batchCount)
    {
        // The resource string's {0} placeholder receives the count. With 25 batches, {0} becomes
        // 25.
        tableHeader.Text = string.Format(ResourceHelper.LoadResString("MSG_BATCHES_TABLE_HEADER"), batchCount);
    }

    /// <summary>
    /// initialze Delete button visible state and attributes
    /// </summary>
    private void initDeleteButton()
    {
        //Check user permission to delete batches
        btnDelete.Visible = SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId);

        // If the user cancels the confirm dialog, the script returns false and the click does not
        // go through.
        string onClickScript = string.Format("if(!confirm('{0}')) return false;", ResourceHelper.LoadResString("MSG_DELETE_SELECTED_BATCHES_CONFIRM"));
        btnDelete.Attributes.Add("OnClick", onClickScript);

        // The posted checkbox values are already loaded here, so the button starts enabled only
        // when some row is ticked.
        if (isBatchesChecked() == false)
        {
            btnDelete.Attributes.Add("disabled", "true");
        }
    }

    /// <summary>
    /// return true if at least one batch is checked 
    /// </summary>
    /// <returns></returns>
    private bool isBatchesChecked()
    {
        // Stops at the first ticked row. An empty grid returns false.
        foreach (GridViewRow row in batchesView.Rows)
        {
            CheckBox chkBatch =  row.FindControl(DeleteCheckboxId) as CheckBox;
            Utility.Assert(chkBatch != null, "MSG_NO_CHECKBOX_IN_SESSION_TABLE");
            if (chkBatch.Checked)
                return true;
        }
        return false;
    }

    #endregion
        
    #region Public members

    public void RefreshData()
    {
        // projectId is reset before each rebind, so a change of the current project is picked up.
        // connString is only set in Page_Load on the first request.
        batchesSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
        batchesView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.Batches;
        }
    }

    /// <summary>
    /// Indicates whether you can sort data in monitoring page
    /// </summary>
    public bool IsSortable
    {
        get
        {
            return true;
        }
    }


    #endregion
    #region Application Events

    /// <summary>
    /// Page load event handler implementation
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Page_Load(object sender, EventArgs e)
    {
        if (IsPostBack == false)
        {
            // Both values are stored as parameter default values on the first request only. Later
            // rebinds go through RefreshData, which updates projectId alone.
            batchesSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
            batchesSource.SelectParameters["connString"].DefaultValue = Configuration.CurrentConnectionString;

            Configuration.CurrentMenuItem = "MonitoringItem";
            ApplyCurrentFilter();
        }
        initDeleteButton();
    }

    /// <summary>
    /// The "Delete" button event handler
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Delete(object sender, EventArgs e)
    {
        //Check user permission to delete batches
        if (SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId) == false)
        {
            // Without admin permission, the handler returns without deleting anything, showing a
            // message or rebinding.
            return;
        }

        // Collects one line per batch that could not be deleted, plus any exception text. If it is
        // non-empty at the end, its contents are shown in a single alert.
        StringBuilder sb = new StringBuilder();

        try
        {
            ApplicationServerHelper applicationServer = new ApplicationServerHelper();

            foreach (GridViewRow row in batchesView.Rows)
            {
                bool isChecked = ((CheckBox)row.FindControl(DeleteCheckboxId)).Checked;
                if (isChecked)
                {
                    // The batch ID comes from the "BatchId" data key at this row's index, so that
                    // key must be among the grid's data key names.
                    int id = SqlDBManager.ColumnToInt(batchesView.DataKeys[row.RowIndex].Values["BatchId"]);

                    // A false result does not stop the loop. It adds a line made of the error
                    // format filled with the raw key value and the locked-batch text.
                    bool bSuccess = applicationServer.DeleteBatch(id);

                    if (bSuccess == false)
                    {
                        sb.Append(string.Format(ResourceHelper.LoadResString("ARCHIVE_MSG_BATCH_DELETE_ERROR"), batchesView.DataKeys[row.RowIndex].Values["BatchId"], ResourceHelper.LoadResString("MSG_CANT_DELETE_LOCKED_BATCH")));
                        sb.Append("\n");
                    }
                }
            }
        }
        catch (SoapException ex)
        {
            // This catch must stay above the general Exception catch, because SoapException
            // derives from Exception. Either catch ends the loop, so batches after the failing one
            // are not tried, but deletions already done stay in place.
            sb.Append(Utility.CreateSOAPExceptionDescriptionWOTags(ex));
        }
        catch (Exception ex)
        {
            sb.Append(Utility.CreateHTMLExceptionDescriptionWOTags(ex));
        }

        // The page is rebound after this instead of redirected, so the startup alert script
        // registered here still reaches the browser in this same response.
        if (sb.Length > 0)
        {
            // The message is run through PrepareTextForJavaScript before it is placed inside the
            // single-quoted alert argument.
            string script = string.Format("<script language='JavaScript'>alert('{0}')</script>", Utility.PrepareTextForJavaScript(sb.ToString()));
            ClientScript.RegisterStartupScript(this.GetType(), "PopUpMsg", script);
        }

        //Refresh the view
        RefreshData();
    }

    protected void RowCommand(object sender, GridViewCommandEventArgs e)
    {
        // Show documents in the batch
        if (e.CommandName == ShowDocumentsCommand)
        {
            // The command argument is treated as the row index into DataKeys.
            int rowIndex = Convert.ToInt32(e.CommandArgument);
            int batchId = SqlDBManager.ColumnToInt(batchesView.DataKeys[rowIndex].Values["BatchId"]);

            string newUrl = string.Format("?BatchId={0}", batchId);
            // The batch ID is passed to BatchDocuments.aspx as the BatchId query value. For
            // example, batch 17 gives BatchDocuments.aspx?BatchId=17.
            Response.Redirect("BatchDocuments.aspx" + newUrl);
        }
    }

    /// <summary>
    /// Only an int return value is taken as the row count, and any other return value is ignored.
    /// For example, a return value of 42 sets TotalRowCount to 42 and puts 42 into the header text.
    /// </summary>
    protected void DataSelected(object sender, ObjectDataSourceStatusEventArgs e)
    {
        if (e.ReturnValue is int)
        {
            TotalRowCount = (int)e.ReturnValue;

            updateTableHeaderText(TotalRowCount);
        }
    }

    protected void RowCreated(object sender, GridViewRowEventArgs e)
    {
        // The base handler runs first. After it, the admin permission is looked up again for each
        // row that is created.
        base.RowCreated(sender, e);

        //Check user permission to delete batches
        bool deleteButtonVisible = SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId);

        if (e.Row.RowType == DataControlRowType.DataRow)
        {
            CheckBox cbDelete = e.Row.FindControl(DeleteCheckboxId) as CheckBox;
            if (null != cbDelete)
            {
                // The row checkbox script is given the delete button's client ID.
                string onClickScript = string.Format("checkBatch('{0}');", btnDelete.ClientID);
                cbDelete.Attributes.Add("onclick", onClickScript);

                cbDelete.Visible = deleteButtonVisible;
            }
        }
        else if (e.Row.RowType == DataControlRowType.Header)
        {
            CheckBox cbSelectAll = e.Row.FindControl(SelectAllCheckboxId) as CheckBox;
            if (cbSelectAll != null)
            {
                cbSelectAll.Visible = deleteButtonVisible;

                // The select-all script gets both the button's client ID and this checkbox's own
                // client ID.
                string onClickScript = string.Format("checkAllBatch('{0}','{1}');", btnDelete.ClientID, cbSelectAll.ClientID);

                cbSelectAll.Attributes.Add("onclick", onClickScript);
            }
        }
    }

    #endregion

    #region Protected members

    protected override ReportManager.ReportType ReportType
    {
        get
        {
            return ReportManager.ReportType.Batches;
        }
    }

    protected override GridView CurrentView
    {
        get
        {
            return this.batchesView;
        }
    }

    protected override ITableHeader TableHeader
    {
        get
        {
            return this.tableHeader;
        }
    }

    /// <summary>
    /// For example, i = 2 maps to Name. The first control in that cell is read as a LinkButton, and
    /// the code falls back to the cell's Text when that control is not one. Type and Stage labels
    /// go through RestoreSpecialSymbols. Other label columns return their label text as is.
    /// </summary>
    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        BatchViewColumnIndex columnIndex = (BatchViewColumnIndex)i;

        switch (columnIndex)
        {
            case BatchViewColumnIndex.DeleteCheckBox:
            case BatchViewColumnIndex.Id:
            case BatchViewColumnIndex.CreationDate:
                return row.Cells[i].Text;

            case BatchViewColumnIndex.Name:
                // Indexing Controls[0] needs the Name cell to hold at least one control.
                LinkButton lb = row.Cells[i].Controls[0] as LinkButton;
                if (lb == null)
                    return row.Cells[i].Text;
                return lb.Text;

            case BatchViewColumnIndex.Type:   
                return Utility.RestoreSpecialSymbols(((Label)row.FindControl("lblBatchType")).Text);

            case BatchViewColumnIndex.Priority:
                return ((Label)row.FindControl("lblPriority")).Text;

            case BatchViewColumnIndex.Stage:
                return Utility.RestoreSpecialSymbols(((Label)row.FindControl("lblStage")).Text);

            case BatchViewColumnIndex.DocPageCount:
                return ((Label)row.FindControl("lblDocCount")).Text;

            case BatchViewColumnIndex.AssemblingError:
                return ((Label)row.FindControl("lblAssemblingErrorsCount")).Text;

            case BatchViewColumnIndex.ProcessingError:
                return ((Label)row.FindControl("lblProcErrorsCount")).Text;

            case BatchViewColumnIndex.RuleError:
                return ((Label)row.FindControl("lblRuleErrorsCount")).Text;

            case BatchViewColumnIndex.RuleWarning:
                return ((Label)row.FindControl("lblRuleWarningsCount")).Text;

            default:
                return row.Cells[i].Text; 
        }         
    }

    /// <summary>
    /// Applies the specified filter values to "Monitoring-Batches" page
    /// </summary>
    /// <param name="filterHelper">Parameter with the filter setting current values</param>
    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        // Seven filter settings map onto select parameters. StartDate goes to dateFrom and
        // FinishDate to dateTo, both as DateTime. BatchName goes to batchName as String.
        // BatchType, Stage, Priority and FOOperatorId go to batchTypeId, stageType, priority and
        // operatorId as Int32.
        string batchTypeFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        string stageFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        string createDateFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDateFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string priorityFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Priority);
        string batchNameFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchName);
        string batchOperatorFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FOOperatorId);

        //Update the page object data source select parameters using the filter setting values
        UpdateSelectParameter(batchesSource, "batchTypeId", batchTypeFilterValue, TypeCode.Int32);
        UpdateSelectParameter(batchesSource, "stageType", stageFilterValue, TypeCode.Int32);
        UpdateSelectParameter(batchesSource, "dateFrom", createDateFilterValue, TypeCode.DateTime);
        UpdateSelectParameter(batchesSource, "dateTo", finishDateFilterValue, TypeCode.DateTime);
        UpdateSelectParameter(batchesSource, "priority", priorityFilterValue, TypeCode.Int32);
        UpdateSelectParameter(batchesSource, "batchName", batchNameFilterValue, TypeCode.String);
        UpdateSelectParameter(batchesSource, "operatorId", batchOperatorFilterValue, TypeCode.Int32);
    }

    #endregion

    #region ApplicationSettings auto-generated base class refrences
    /// <summary>
    /// Typed access to the request's profile, cast to DefaultProfile.
    /// </summary>
    protected System.Web.Profile.DefaultProfile Profile
    {
        get
        {
            return ((System.Web.Profile.DefaultProfile)(this.Context.Profile));
        }
    }

    /// <summary>
    /// Typed access to the application instance, cast to the global_asax type.
    /// </summary>
    protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return ((ASP.global_asax)(this.Context.ApplicationInstance));
        }
    }

    /// <summary>
    /// The cast requires a master page of type FilteredPage.
    /// </summary>
    public FilteredPage Master
    {
        get
        {
            return ((FilteredPage)(base.Master));
        }
    }
    #endregion
    
}
