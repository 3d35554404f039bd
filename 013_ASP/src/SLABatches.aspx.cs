/*
 * Code-behind for a page that lists batches in the slaBatchsView grid, which is filled by a
 * SqlDataSource whose events set the command timeout and log select errors. After the grid is
 * bound, SetElapseTime reads each row's labels, writes the time left until the row's
 * end-of-processing time and colours the row by deadline and stage. RowCreated hides several cells
 * in each data row just before it renders, at positions that depend on that row's stage. Save and
 * PrintVersion only redirect to other pages.
 */
using System;
using System.Data;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using RenrenixFinansa.WPSession;
using System.Data.SqlClient;
using CircsProject;

/// <summary>
/// slaBatchs page
/// </summary>
public partial class SLABatches : System.Web.UI.Page
{
	/// <summary>
	/// Button handler that sends the browser to the save page.
	/// </summary>
	protected void Save(object sender, EventArgs e)
	{
		Response.Redirect("SLABatchesSave.aspx");
	}

    protected void SetElapseTime()
    {
        
        // Walks the rows already bound, so it only works when called after DataBind.
        foreach (GridViewRow dr in slaBatchsView.Rows)
        {
            DateTimeOffset? endOfFinished = null;
            // Rows with an empty end-of-processing label skip the whole block, keeping their
            // default colours and no elapsed text; parsing follows the current culture.
            if(!string.IsNullOrEmpty(((Label)dr.FindControl("lblSLAEndOfProcessing")).Text))
            {
                endOfFinished = DateTimeOffset.Parse(((Label)dr.FindControl("lblSLAEndOfProcessing")).Text);
            }
            TimeSpan? ts = null;
            // Parsed for every row before the empty check, so each row's expire label must hold a
            // valid TimeSpan.
            TimeSpan expire = TimeSpan.Parse(((Label)dr.FindControl("lblExpireTime")).Text);

            if (endOfFinished != null)
            {
                // Positive while the deadline is still ahead, negative once it has passed.
                ts = endOfFinished.Value - DateTimeOffset.Now; 

                string expireStr = (expire.Ticks < 0) 
                    ? string.Format("-{0:00}:{1:00}:{2:00}", expire.Hours*-1, expire.Minutes*-1, expire.Seconds*-1)
                    :
                    string.Format("{0:00}:{1:00}:{2:00}", expire.Hours, expire.Minutes, expire.Seconds);

                // Whole hours, days included, so 1 day 2 hours left shows as 26:00:00.
                string tsStr = (ts.Value.Ticks < 0)
                    ? string.Format("-{0:00}:{1:00}:{2:00}", (int)ts.Value.TotalHours*-1, ts.Value.Minutes * -1, ts.Value.Seconds*-1)
                    :
                    string.Format("{0:00}:{1:00}:{2:00}", (int)ts.Value.TotalHours, ts.Value.Minutes, ts.Value.Seconds);

                int stage = Convert.ToInt32(((Label)dr.FindControl("lblStage")).Text);

                // The elapsed column sits one place further left for stages other than ocNone;
                // with 10 columns it is index 7 for ocNone and 6 otherwise.
                int elapse_pos = (stage == eOpenClaimsBatchStages.ocNone) ? 
                    slaBatchsView.Columns.Count - 3 : slaBatchsView.Columns.Count - 4;

                    ((Label)dr.FindControl("lblElapsedEndOfProcessing")).Text = tsStr;

                // Green only while the deadline is still ahead and the batch is at stage ocNone.
                if ( endOfFinished.Value > DateTimeOffset.Now && stage == eOpenClaimsBatchStages.ocNone)
                {
                    ((Label)dr.FindControl("lblBatchName")).ForeColor = System.Drawing.Color.Green;
                    ((Label)dr.FindControl("lblPriority")).ForeColor = System.Drawing.Color.Green;
                    ((Label)dr.FindControl("lblSLAEndOfProcessing")).ForeColor = System.Drawing.Color.Green;
                    ((Label)dr.FindControl("lblExpireTime")).ForeColor = System.Drawing.Color.Green;
                    ((Label)dr.FindControl("lblElapsedEndOfProcessing")).ForeColor = System.Drawing.Color.Green;
                    ((Label)dr.FindControl("lblStage")).ForeColor = System.Drawing.Color.Green;
                    ((Label)dr.FindControl("lblStageTime")).ForeColor = System.Drawing.Color.Green;                    
                    dr.Cells[elapse_pos].ForeColor = System.Drawing.Color.Green;
                }
                else
                {
                    ((Label)dr.FindControl("lblBatchName")).ForeColor = System.Drawing.Color.Red;
                    ((Label)dr.FindControl("lblPriority")).ForeColor = System.Drawing.Color.Red;
                    ((Label)dr.FindControl("lblSLAEndOfProcessing")).ForeColor = System.Drawing.Color.Red;
                    ((Label)dr.FindControl("lblExpireTime")).ForeColor = System.Drawing.Color.Red;
                    ((Label)dr.FindControl("lblElapsedEndOfProcessing")).ForeColor = System.Drawing.Color.Red;
                    ((Label)dr.FindControl("lblStage")).ForeColor = System.Drawing.Color.Red;

                    // In the red branch, the stage-time label and elapsed cell turn red only for
                    // stage ocNone with a negative expire time or time left; otherwise they turn
                    // black.
                    if (stage == eOpenClaimsBatchStages.ocNone && (expire.Ticks < 0 || TimeSpan.Parse(ts.Value.ToString()).Ticks<0))
                    {
                        ((Label)dr.FindControl("lblStageTime")).ForeColor = System.Drawing.Color.Red;
                        dr.Cells[elapse_pos].ForeColor = System.Drawing.Color.Red;
                    }
                    else
                    {
                        ((Label)dr.FindControl("lblStageTime")).ForeColor = System.Drawing.Color.Black;
                        dr.Cells[elapse_pos].ForeColor = System.Drawing.Color.Black;
                    }
                      
                }
            }
           
        }

        ;
    }

    /// <summary>
    /// Rebinding after a sort recreates the rows and drops their colours, so the handler reapplies
    /// them.
    /// </summary>
    protected void ViewSorted(object sender, EventArgs e)
    {
        // Runs each time the grid has been bound, since rebinding recreates the rows.
        slaBatchsView.DataBound += delegate(object s, EventArgs a) { SetElapseTime(); };
        slaBatchsView.DataBind();
    }

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        // CommandTimeout is in seconds, so this lets the select query run for a very long time
        // before it is stopped.
        e.Command.CommandTimeout = 30000000;     
    }

    protected void slaBatchsSource_Selected(object sender, SqlDataSourceStatusEventArgs e)
    {
        // ExceptionHandled is left unset, so the error is logged but still propagates.
        if (e.Exception != null)
        {
            ErrorHandling.LogError(e.Exception);
        }
    }

    protected void RowCreated(object sender, GridViewRowEventArgs e)
    {
        if (e.Row.RowType == DataControlRowType.DataRow)
        {
            // Each row's stage decides which columns are hidden, so rows in the same grid can
            // differ. The stage label holds its text only once the row is bound or restored, so
            // this runs when the row is about to render.
            e.Row.PreRender += delegate(object s, EventArgs a)
            {
                // Expects the stage label to hold an integer.
                int stage = Convert.ToInt32(((Label)e.Row.FindControl("lblStage")).Text);
                int elapse_pos = (stage == eOpenClaimsBatchStages.ocNone) ?
                    slaBatchsView.Columns.Count - 3 : slaBatchsView.Columns.Count - 4;
                // With 10 columns, an ocNone row hides cells 5, 6 and 7, while other stages hide
                // 4, 5 and 6; cell 0 is hidden in every case.
                e.Row.Cells[elapse_pos - 1].Visible = false;
                e.Row.Cells[elapse_pos - 2].Visible = false;
                e.Row.Cells[elapse_pos].Visible = false;
                e.Row.Cells[0].Visible = false;
            };
        }
    }

    /// <summary>
    /// Button handler that sends the browser to the print page.
    /// </summary>
    protected void PrintVersion(object sender, EventArgs e)
    {
        Response.Redirect("SLABatchesPrint.aspx");
    }
}
