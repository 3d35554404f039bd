/*
 * Holds the controls of the import-settings popup, which a derived class builds and assigns, and
 * exposes the user's choices as two read-only flags.
 */
using System;
using System.Web;
using System.Web.Profile;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using AjaxControlToolkit;

public class ImportSettingsSelector : System.Web.UI.UserControl
{
    protected HtmlGenericControl pupUpBtn;
    protected RadioButton rbtnOnlyNewObjects;
    protected RadioButton rbtnAllNewObjects;
    protected CheckBox chkDeleteObjectsOnlyFC;
    protected LinkButton lbtnHide;
    protected Panel pnlPopup;
    protected PopupControlExtender PopEx;

    protected DefaultProfile Profile
    {
        get
        {
            return (DefaultProfile)base.Context.Profile;
        }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return (ASP.global_asax)base.Context.ApplicationInstance;
        }
    }

    /// <summary>
    /// This reads the radio button directly, so it works only once the control tree exists; it is
    /// true by default.
    /// </summary>
    public bool IsOnlyNewObject
    {
        get
        {
            return rbtnOnlyNewObjects.Checked;
        }
    }

    public bool IsDeleteObjectsOnlyFC
    {
        get
        {
            return chkDeleteObjectsOnlyFC.Checked;
        }
    }

    protected void Page_Load(object sender, EventArgs e)
    {

    }

    /// <summary>
    /// Cancel closes the popup through the extender after the hide link posts back.
    /// </summary>
    protected void lbtnHide_Click(object sender, EventArgs e)
    {
        PopEx.Cancel();
    }
}
