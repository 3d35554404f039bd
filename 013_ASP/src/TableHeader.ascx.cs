/*
 * Header control that pairs a label with a record-count box; its Apply handler raises
 * ApplyRecordCount with the count currently typed, when anyone subscribes.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class TableHeader : System.Web.UI.UserControl, ITableHeader
{
    public event ApplyRecordCountEventHandler ApplyRecordCount;

    public String Text
    {
        get { return lblHeader.Text; }
        set { lblHeader.Text = value; }
    }

    public int RecordCount
    {
        get 
        {
            String rc = txtRecordCount.Text;
            if (String.IsNullOrEmpty(rc) == false)
            {
                // Non-numeric text such as "abc" makes Convert.ToInt32 throw, while an empty box
                // yields 0.
                return Convert.ToInt32(rc);
            }
            else
            {
                return 0;
            }
        }
        set { txtRecordCount.Text = value.ToString(); }
    }

    protected void Apply(object sender, EventArgs e)
    {
        this.raiseApplyEvent();
    }

    private void raiseApplyEvent()
    {
        if (ApplyRecordCount != null)
        {
            // RecordCount is read here, so a bad entry throws before any handler runs.
            TableHeaderEventArgs args = new TableHeaderEventArgs(RecordCount);
            ApplyRecordCount(this, args);
        }
    }
}
