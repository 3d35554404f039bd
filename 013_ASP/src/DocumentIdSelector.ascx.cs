/*
 * Wraps a document ID text box, exposing its raw text as DocumentId and checking that text on the
 * server during validation.
 */
using System;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

public partial class DocumentIdSelector : System.Web.UI.UserControl
{
    public String DocumentId
    {
        get { return txtDocId.Text; }
        set { txtDocId.Text = value; }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
    }

    protected void docIdValidator_ServerValidate(object source, ServerValidateEventArgs args)
    {
        if (!String.IsNullOrEmpty(txtDocId.Text))
        {
            int id;
            // Empty text is left valid; "42" passes, while "12a" or a number beyond Int32 range
            // fails TryParse.
            if (!Int32.TryParse(txtDocId.Text, out id))
            {
                args.IsValid = false;
            }
        }
    }
}
