using System;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using AjaxControlToolkit;

    public partial class EventFilter : FilterControl
{
    #region Event handlers

	/// <summary>
    /// Handles checkedChanged event of SelectAll check box
    /// </summary>
    protected void SelectAllEvents(object sender, EventArgs e)
    {
        // The SelectAll box posts back on every change, so this runs on each toggle and sets every
        // event type box to its state.
        eventSelector.CheckAll(chkSelectAll.Checked);
    }

    #endregion
}
