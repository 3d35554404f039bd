using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of OtherReports from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class OtherReports
{
    protected global::System.Web.UI.WebControls.Content dataContent;
    protected global::System.Web.UI.WebControls.Label lblDescription;
    protected global::System.Web.UI.WebControls.Label lblNameValue;
    protected global::System.Web.UI.WebControls.Label lblNote;
    protected global::System.Web.UI.WebControls.Label lblNotePrompt;
    protected global::System.Web.UI.WebControls.Repeater reportsList;
}
