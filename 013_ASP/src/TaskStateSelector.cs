/*
 * Exposes the selected value of taskStatesList as a string, treating the "-1" entry as an empty
 * string in both directions.
 */
using System;

public class TaskStateSelector : System.Web.UI.UserControl
{
    protected System.Web.UI.WebControls.DropDownList taskStatesList;

    /// <summary>
    /// Состояние задачи
    /// </summary>
    public string TaskState
    {
        get { return taskStatesList.SelectedValue != (-1).ToString() 
                    ? taskStatesList.SelectedValue 
                    : string.Empty; }
        // Null or empty selects the "-1" entry. For example, setting "2" selects state 2, and
        // reading back while "-1" is selected gives an empty string.
        set { taskStatesList.SelectedValue = string.IsNullOrEmpty(value) 
                                                ? (-1).ToString() 
                                                : value; }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
    }
}
