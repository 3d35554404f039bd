/*
 * Shows event types as a checkbox list and encodes the choice as a comma-separated list of item
 * values, where an empty string means all types. Setting EventType to empty calls SelectAll(true),
 * which checks and disables every item, and reading it back then returns empty because the first
 * item is disabled. Otherwise the items are re-enabled, cleared and checked from the list.
 */
using System;
using System.Text;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public class EventTypeSelector : System.Web.UI.UserControl
{
    protected CheckBoxList eventTypesList;

    public String EventType
    {
        get
        {
            return getSelectedEventTypes();
        }
        set
        {
            selectEventTypes(value);
        }
    }


    /// <summary>
    /// SelectAll(true) checks and locks every item; SelectAll(false) only re-enables them and
    /// leaves their checks as they were.
    /// </summary>
    public void SelectAll(bool isSelect)
    {
        foreach (ListItem eventTypeItem in eventTypesList.Items)
        {
            eventTypeItem.Enabled = !isSelect;
            if (isSelect)
            {
                eventTypeItem.Selected = isSelect;
            }
        }
    }


    private string getSelectedEventTypes()
    {
        // Disabled items mark the all-types state set by SelectAll(true), so the first item stands
        // for the whole list.
        if (!eventTypesList.Items[0].Enabled)
        {
            return string.Empty;
        }

        StringBuilder selectedEventTypes = new StringBuilder();
        bool isAll = true;
        foreach (ListItem eventTypeItem in eventTypesList.Items)
        {
            if (eventTypeItem.Selected)
            {
                selectedEventTypes.Append(selectedEventTypes.Length > 0 ? "," : String.Empty);
                selectedEventTypes.Append(eventTypeItem.Value);
            }
            else
            {
                isAll = false;
            }
        }

        // With items A, B and C, checking A and C gives "A,C", while checking all three gives an
        // empty string, the same as the all-types state.
        return isAll ? String.Empty : selectedEventTypes.ToString();
    }


    private void selectEventTypes(string selectedItems)
    {
        if (string.IsNullOrEmpty(selectedItems))
        {
            this.SelectAll(true);
        }
        else
        {
            this.SelectAll(false);
            eventTypesList.ClearSelection();
            string[] eventTypes = selectedItems.Split(',');
            foreach (String eventType in eventTypes)
            {
                // Each value must match a list item; earlier checks were cleared above.
                eventTypesList.Items.FindByValue(eventType).Selected = true;
            }
        }
    }
}
