/*
 * User control that wraps a single radio button list and exposes its selected value as
 * AssociateType for reading and writing.
 */
using System.Web;
using System.Web.UI; 
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class ProjectAssociateSelector : System.Web.UI.UserControl
{
    new protected System.Web.Profile.DefaultProfile Profile
    {
        get { return (System.Web.Profile.DefaultProfile)this.Context.Profile; }
    }

    new protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)this.Context.ApplicationInstance; }
    }

    #region HTML-Controls

    protected System.Web.UI.WebControls.RadioButtonList projectAssociateList;

    #endregion

    public string AssociateType 
    {
        get
        {
            // This returns the value of the checked item, or an empty string when nothing is
            // selected.
            return projectAssociateList.SelectedValue; 
        } 

        set
        {
            // Selects the item whose value equals the given string, so the accepted strings are
            // the item values defined for the list.
            projectAssociateList.SelectedValue =value; 
        } 
    }
}
