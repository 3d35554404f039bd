using System;
using System.Web;
using System.Web.Profile;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Text.RegularExpressions;
using ASP;

/// <summary>
/// Filter that contains the projects list and the document ID field
/// </summary>
public partial class DocumentIdSelector : System.Web.UI.UserControl
{
    #region Properties

    protected DefaultProfile Profile
    {
        get { return (DefaultProfile)Context.Profile; }
    }
    protected global_asax ApplicationInstance
    {
        get { return (global_asax)Context.ApplicationInstance; }
    }
    #endregion

    #region events handlers

    protected void Page_Load(object sender, EventArgs e)
    {
    } 
    #endregion


    protected void docIdValidator_ServerValidate(object source, ServerValidateEventArgs args)
    {
        // Blank or whitespace-only input counts as valid, so an empty Id field means "no document
        // filter" and never fails the CorrectFilterData validation group.
        var txtValue = txtDocId.Text;

        //client side validation works as well, but not in all browsers includes text pasting and dnd, so we just double check on the server side

        if(string.IsNullOrWhiteSpace(txtValue))
        {
            args.IsValid = true;
            return;
        }

        // The text is valid only if no character is from the forbidden set, which includes
        // slashes, colon, star, question mark, both quotes, angle brackets, pipe, equals,
        // underscore, whitespace, semicolon, caret, percent and plus.
        Regex r = new Regex(@"^[^\\\/:\*\?\""'<>|=_\s""\;\^\%\+]*$");
        args.IsValid = r.IsMatch(txtValue);
    }


    
}
