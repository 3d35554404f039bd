/*
 * Fills a drop-down with the current project's workstation types. The designer already adds a "-1"
 * all-types item, and StationType reads that item back as an empty string. Rows are appended under
 * it on the first request only; on postbacks the items come back from view state.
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

public class StationTypeSelector : System.Web.UI.UserControl
{
    protected DropDownList stationsList;

    #region Public properties

    public string StationType 
    {
        get
        {
            if (stationsList.SelectedValue == (-1).ToString())
                return String.Empty;
            else
                return stationsList.SelectedValue;
        }
        set
        {
            // Null or empty selects the "-1" item. Any other value must be a type number already
            // in the list.
            stationsList.SelectedValue = (!String.IsNullOrEmpty(value)) ? value : (-1).ToString();
        }
    }

    #endregion

    #region Private methods

    protected void Page_Load(object sender, EventArgs e)
    {
        // Skipping the fill on postback keeps rows from being appended a second time after view
        // state restores them.
        if (!IsPostBack)
        {
            fillStationTypesList(Configuration.CurrentConnectionString);
        }
    }

    private void fillStationTypesList(String connString)
    {

        DataTable stationTypesTbl = SqlDBManager.GetWorkstationTypes(connString, Configuration.CurrentProjectId);
        foreach (DataRow row in stationTypesTbl.Rows)
        {
            int type = SqlDBManager.ColumnToInt(row["Type"]);
            // The item's value is the numeric type. Its text is a localized name picked from the
            // type, with the row's Name passed in too.
            ListItem item = new ListItem(ResourceHelper.LoadStationTypeName(type, Convert.ToString(row["Name"])), type.ToString());
            stationsList.Items.Add(item);
        }
        Utility.FillAllItemsToolTips(stationsList);
    }
    #endregion
}
