/*
 * Drop-down of batch types for the current project, topped by two fixed items: value "-1" for all
 * batch types and "0" for a default type. The list is built from the database on the first
 * request. It is rebuilt whenever RefreshBatchTypeList is called, which keeps the user's choice if
 * that choice still exists. BatchTypeId hides the "-1" item behind an empty string in both
 * directions.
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
using System.Collections.Generic;

public class BatchTypeSelector : System.Web.UI.UserControl
{
    protected DropDownList batchTypesList;

    #region Propeties

    /// <summary>
    /// Gets or sets the batch type id.
    /// </summary>
    /// <value>The batch type id.</value>
    public string BatchTypeId
    {
        // Maps the "-1" item to an empty string, so callers never see "-1"; any other value, "0"
        // included, is returned as is.
        get
        {
            // All batch types item is not selected
            if (batchTypesList.SelectedValue != "-1")
            {
                return batchTypesList.SelectedValue;
            }
            return string.Empty;
        }
        set
        {
            // Null or empty selects the "-1" item, mirroring the getter.
            batchTypesList.SelectedValue = string.IsNullOrEmpty(value)
                                                ? "-1"
                                                : value;
        }
    }

    #endregion

    #region Public Methods

    /// <summary>
    /// Refreshes the batch type list.
    /// </summary>
    public void RefreshBatchTypeList()
    {
        // Read before refilling, since fillBatchTypeList clears the items and the selection with
        // them.
        string prevSelectedId = BatchTypeId;
        fillBatchTypeList(Configuration.CurrentConnectionString);

        // Restore the previous selection if the list still contains it
        if (batchTypesList.Items.FindByValue(prevSelectedId) != null)
        {
            BatchTypeId = prevSelectedId;
        }
    }

    #endregion

    #region Protected Methods
    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            fillBatchTypeList(Configuration.CurrentConnectionString);
        }
    }
    #endregion

    #region Helpers
    private void fillBatchTypeList(string connString)
    {
        batchTypesList.Items.Clear();

        DataTable dt = SqlDBManager.GetBatchTypes(connString, Configuration.CurrentProjectId);

        batchTypesList.DataSource = dt;
        batchTypesList.DataTextField = "Name";
        batchTypesList.DataValueField = "Id";
        batchTypesList.DataBind();

        ListItem allItem = new ListItem(ResourceHelper.LoadResString("MSG_DEFAULT_BATCH_TYPE"), "0");
        // Both inserts go to index 0, so the final order is "-1", then "0", then the bound rows.
        batchTypesList.Items.Insert(0, allItem);

        allItem = new ListItem(ResourceHelper.LoadResString("ALL_BATCH_TYPES_ITEM"), "-1");
        batchTypesList.Items.Insert(0, allItem);

        // Remove duplicated batch types
        string prevItemId = "prevItemId";
        // An item is dropped only when its value equals the last kept item's, ignoring case, so
        // only adjacent duplicates go: values -1, 0, 4, 4, 7 lose the second 4, while 4, 7, 4
        // keeps both.
        List<ListItem> removeList = new List<ListItem>();
        foreach (ListItem item in batchTypesList.Items)
        {
            if (string.Equals(item.Value, prevItemId, StringComparison.InvariantCultureIgnoreCase))
            {
                removeList.Add(item);
            }
            else
            {
                prevItemId = item.Value;
            }
        }
        // Removal happens after the loop because the collection must not change while it is being
        // enumerated.
        foreach (ListItem item in removeList)
        {
            batchTypesList.Items.Remove(item);
        }

        Utility.FillAllItemsToolTips(batchTypesList);
    }
    #endregion
}
