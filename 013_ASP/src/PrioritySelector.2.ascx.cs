/// <summary>
/// User control holding one protected drop-down list field, priorityList.
/// </summary>
public class PrioritySelector : System.Web.UI.UserControl
{
    protected System.Web.UI.WebControls.DropDownList priorityList;
}
