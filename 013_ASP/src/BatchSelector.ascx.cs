/*
 * Lets the user narrow the current project's batches by name and pick one from a drop-down whose
 * first item, valued "-1", stands for all batches. Page_Init does nothing, so the list is filled
 * only by the Find button or by setting BatchId. Both go through fillBatchList, which rebinds from
 * the database and puts the "-1" item back on top. BatchId turns that item into an empty string
 * when read, and turns null or empty into it when set.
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

public class BatchSelector : System.Web.UI.UserControl
{
    protected Label lblBatchName;
    protected TextBox txtBatchName;
    protected Button btnFindBatchByName;
    protected DropDownList batchList;

    #region Public properties

    public string BatchId
    {
        get
        {
            if (batchList.SelectedValue == (-1).ToString())
                return String.Empty;
            else
                return batchList.SelectedValue;
        }
        set
        {
            // Null and empty both become "-1", the all-batches value.
            string s_batchId = (!String.IsNullOrEmpty(value)) ? value : (-1).ToString();

            if (s_batchId != (-1).ToString())
            {
                // Load filtered list with required batch

                // find batch and set its name
                DataTable batch = SqlDBManager.GetBatch(Configuration.CurrentConnectionString,
                    Configuration.CurrentProjectId, Convert.ToInt32(s_batchId));
                // An id with no matching row selects "-1". The list is not refilled on this path,
                // so it keeps whatever items it already held.
                if (batch.Rows.Count > 0)
                {
                    string batchName = (string)batch.Rows[0]["Name"];
                    // The batch's own name is used as the filter, so the wanted id should come
                    // back in the refill. The FindByValue check below still covers the case where
                    // it does not.
                    fillBatchList(Configuration.CurrentConnectionString, batchName);
                    if (batchList.Items.FindByValue(s_batchId) != null)
                    {
                        txtBatchName.Text = batchName;
                        batchList.SelectedValue = s_batchId;
                    }
                    else // can't find the batch
                        batchList.SelectedValue = (-1).ToString();
                }
                else  // can't find the batch
                    batchList.SelectedValue = (-1).ToString();
            }
            else
            {
                // summary: empty name
                fillBatchList(Configuration.CurrentConnectionString, "");
                // This works because fillBatchList always inserts the "-1" item.
                batchList.SelectedValue = s_batchId;
            }

        }
    }
    #endregion

    #region Private methods

    protected void Page_Init()
    {
    }

    private void fillBatchList(String connString, string name)
    {
        // The designer sets AppendDataBoundItems, so without this Clear, DataBind would add the
        // new rows to the old items.
        batchList.Items.Clear();

        DataTable batches = SqlDBManager.GetBatchesByName(connString, Configuration.CurrentProjectId, name);
        DataView vw = new DataView(batches);
        // Bound items come out sorted by name. The "-1" item is inserted after binding, so it
        // stays first.
        vw.Sort = "Name";

        batchList.DataSource = vw;
        batchList.DataTextField = "Name";
        batchList.DataValueField = "Id";
        batchList.DataBind();

        ListItem newItem = new ListItem(ResourceHelper.LoadResString("ALL_BATCH_ITEM"), (-1).ToString());
        batchList.Items.Insert(0, newItem);
        Utility.FillAllItemsToolTips(batchList, 20);
    }

    #endregion

    protected void btnFindBatchByName_Click(object sender, EventArgs e)
    {
        // Filters by whatever is typed, even an empty box. The refill drops the previous
        // selection.
        fillBatchList(Configuration.CurrentConnectionString, txtBatchName.Text);
    }
}
