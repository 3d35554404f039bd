/*
 * Wraps a prompt label, a count text box and a suffix label as one day-count input, with a
 * required-field and a regular-expression validator on the box. Enabled greys both labels while
 * off, and ValidationGroup keeps both validators in one group so they fire together.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public class DayCountSelector : System.Web.UI.UserControl
{
    protected Label lblPrompt;
    protected TextBox txtCount;
    protected Label lblSuffix;
    protected RequiredFieldValidator RFValidator;
    protected RegularExpressionValidator REValidator;

    public Boolean Enabled
    {
        get { return txtCount.Enabled; }
        set
        {
            txtCount.Enabled = value;
            // The labels turn Silver while the box is disabled and are set back when it is
            // enabled, so the prompt matches the box's state.
            if (value)
            {
                lblPrompt.ForeColor = System.Drawing.Color.FromName("");
                lblSuffix.ForeColor = System.Drawing.Color.FromName("");
            }
            else
            {
                lblPrompt.ForeColor = System.Drawing.Color.Silver;
                lblSuffix.ForeColor = System.Drawing.Color.Silver;
            }
        }
    }


    public int DaysCount
    {
        // int.Parse throws on empty or non-numeric text, e.g. "7" gives 7 but "" throws
        // FormatException.
        get { return int.Parse((string)txtCount.Text); }
        set { txtCount.Text = value.ToString(); }
    }


    public String Text
    {
        get { return lblPrompt.Text; }
        set { lblPrompt.Text = value; }
    }


    public String TextSuffix
    {
        get { return lblSuffix.Text; }
        set { lblSuffix.Text = value; }
    }


    public String ValidationGroup
    {
        get
        {
            // Only RFValidator's group is read; the setter keeps both validators equal.
            return this.RFValidator.ValidationGroup;
        }
        set
        {
            this.RFValidator.ValidationGroup = value;
            this.REValidator.ValidationGroup = value;
        }
    }


    protected void Page_Load(object sender, EventArgs e)
    {
    }
}
