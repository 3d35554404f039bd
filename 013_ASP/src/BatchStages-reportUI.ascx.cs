/*
 * Collects the settings of a batch stages report and hands them to the page that hosts the
 * control. On the first load, the batch type list is filled from the database. When the show
 * button is clicked, the date range, the chosen batch type and the two detail flags are packed
 * into a BatchStagesReportParameters object and raised through ShowReport. Nothing is built or
 * raised when no handler is attached.
 */
using System;
using System.Data;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

using System.Data.SqlClient;

public partial class BatchStagesReportUI : System.Web.UI.UserControl
{
    protected DateIntervalSelector DateIntervalSelector;
    protected Label lbl;
    protected DropDownList ddlBatchType;
    protected CheckBox chkDocumentTypeDetails;
    protected CheckBox chkStageDetails;
    protected Button btnShowReport;

    public event ShowDocumentsReportEventHandler ShowReport;
    public delegate void ShowDocumentsReportEventHandler(object sender, BatchStagesReportParameters newVal);

    protected void Page_Load(object sender, EventArgs e)
    {
        // Binding only on the first load keeps the user's choice across postbacks; rebinding on
        // every request would replace the items before btnShowReport_Click reads the selection.
        if (!IsPostBack)
        {
            loadData();
        }
    }

    protected void btnShowReport_Click(object sender, EventArgs e)
    {
        if (ShowReport != null)
        {
            string batchTypeId = null;
            string batchTypeName = null;
            
            // With an empty list both values stay null, so the report parameters carry no batch
            // type instead of failing on a missing SelectedItem.
            if (ddlBatchType.Items.Count > 0)
            {
                batchTypeId = ddlBatchType.SelectedItem.Value;
                batchTypeName = ddlBatchType.SelectedItem.Text;
            }

            BatchStagesReportParameters reportParameters = new BatchStagesReportParameters(DateIntervalSelector.DateFrom,
                                                                                           DateIntervalSelector.DateTo,
                                                                                           batchTypeId,
                                                                                           batchTypeName,
                                                                                           chkDocumentTypeDetails.Checked,
                                                                                           chkStageDetails.Checked);
            ShowReport(this, reportParameters);
        }
    }

    private void loadData()
    {
        string connStr = Configuration.CurrentConnectionString;
        DataTable ds = SqlDBManager.GetAllBatchTypes(connStr, -1);
        ddlBatchType.DataSource = ds;
        ddlBatchType.DataTextField = "Name";
        // The Name column supplies the text shown and the Id column the value; these become
        // batchTypeName and batchTypeId on a click.
        ddlBatchType.DataValueField = "Id";
        ddlBatchType.DataBind();

    }

}
