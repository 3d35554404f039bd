/*
 * Shows the documents of one batch in a grid and turns its cells into text for the report base
 * page. Page_Load sets up the data source from the current configuration and the BatchId query
 * value. DataSelecting passes the command parameters to SqlDBManager before each select.
 * GetGridViewCellText maps column indexes onto DocumentViewColumnIndex to pick how each cell is
 * read.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using AjaxControlToolkit;

	public partial class BatchDocuments: ReportBasePage, IMonitoringPage
	{
		/// <summary>
		/// Member order must match the grid's column order, because GetGridViewCellText casts the
		/// column index straight to this enum. For example, index 3 becomes Stage.
		/// </summary>
		private enum DocumentViewColumnIndex
		{
			Id,
			PagesCount,
			TaskId,
			Stage,
			TotalSymbols,
			RecognizedSymbols,
			UncertainSymbols,
			VerificationSymbols,
			HasAssemblingError,
			ProcErrors,
			HasRuleError,
			HasRuleWarning,
			Priority,
		}

		public void  RefreshData()
		{
		}

		public FCConstants.PageType PageType
		{
			get
			{
				return FCConstants.PageType.BatchDocuments;
			}
		}

		public bool IsSortable
		{
			get 
			{
				return false;
			}
		}

		protected void Page_Load(object sender, EventArgs e)
		{
            documentsSource.ConnectionString = Configuration.CurrentConnectionString;
            documentsSource.ProviderName = SqlDBManager.GetProviderName();
			// If BatchId is missing or empty, the header text, the select parameter and
			// BatchIdForDocumentsReport are all left unset.
			string batchIdStr = Request.QueryString["BatchId"];
			if (batchIdStr != null && !string.IsNullOrEmpty(batchIdStr))
            {
                // A non-numeric BatchId makes Convert.ToInt32 throw a FormatException.
                int selectedBatchId = Convert.ToInt32(batchIdStr);
                string batchName = SqlDBManager.GetBatchName(Configuration.CurrentProjectId, selectedBatchId, Configuration.CurrentConnectionString);
                // The batch name is HTML-encoded before it goes into the formatted header label.
                this.lblHeader.Text = string.Format(ResourceHelper.LoadResString("MSG_BATCH_DOCUMENTS_HEADER"), Server.HtmlEncode(batchName));
                // The select parameter gets the original query string, not the parsed integer.
                documentsSource.SelectParameters["batchId"].DefaultValue = batchIdStr;
                Configuration.BatchIdForDocumentsReport = selectedBatchId;
            }
        }

        protected void DataSelecting(object sender, System.Web.UI.WebControls.SqlDataSourceSelectingEventArgs e)
        {
            SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        }

        protected override ReportManager.ReportType ReportType
        {
            get { return ReportManager.ReportType.BatchDocuments; }
        }

        protected override GridView CurrentView
        {
            get { return documentsView; }
        }

        protected override void DoApplyFilter(FilterHelper filterHelper)
        { }

        protected override string GetGridViewCellText(GridViewRow row, int i)
        {
            // An index past the last member still casts and falls through to the default branch,
            // which returns the raw cell text.
            DocumentViewColumnIndex colIndex = (DocumentViewColumnIndex)i; 
            switch (colIndex)
            {
                case DocumentViewColumnIndex.Id:
                case DocumentViewColumnIndex.PagesCount:
                case DocumentViewColumnIndex.TaskId:
                case DocumentViewColumnIndex.TotalSymbols:
                case DocumentViewColumnIndex.RecognizedSymbols:
                case DocumentViewColumnIndex.UncertainSymbols:
                case DocumentViewColumnIndex.VerificationSymbols:
                case DocumentViewColumnIndex.ProcErrors:
                    return row.Cells[i].Text;

                case DocumentViewColumnIndex.Stage:
                    // Stage text comes from the row's lblStage label rather than the cell text and
                    // is passed through RestoreSpecialSymbols.
                    return Utility.RestoreSpecialSymbols(((Label)row.FindControl("lblStage")).Text);

                case DocumentViewColumnIndex.HasAssemblingError:
                case DocumentViewColumnIndex.HasRuleError:
                case DocumentViewColumnIndex.HasRuleWarning:
                    // Flag columns are read from the cell's first control. If that control is not
                    // a CheckBox, the cell text is returned instead.
                    var chbx = row.Cells[i].Controls[0] as CheckBox;
                    if (chbx == null)
                        return row.Cells[i].Text;
                    return getBooleanValueText(chbx.Checked);

                default:
                    return row.Cells[i].Text;
            }
        }

        private string getBooleanValueText(bool value)
        {
            // The flag is shown as localized text: true loads MSG_YES and false loads MSG_NO.
            string name = value ? "MSG_YES" : "MSG_NO";
            return ResourceHelper.LoadResString(name);
        }
	}
