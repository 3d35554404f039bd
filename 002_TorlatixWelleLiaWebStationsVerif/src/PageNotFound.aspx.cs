/*
 * Shows the not-found error page: the message is built from a localized format string and the
 * requested path, and focus is put on the return link. When customization is enabled and a
 * PageNotFound.js file exists in the application's base directory, the three header rows are
 * hidden and that script is added to the body.
 */
using System;
using System.IO;
using System.Configuration;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class PageNotFound : System.Web.UI.Page
    {
        protected System.Web.UI.HtmlControls.HtmlGenericControl mainBody;
        protected System.Web.UI.HtmlControls.HtmlTableRow headerImage;
        protected System.Web.UI.HtmlControls.HtmlTableRow headerSubimage;
        protected System.Web.UI.HtmlControls.HtmlTableRow headerUnderline;
        protected System.Web.UI.WebControls.Label MessageLabel;
        protected System.Web.UI.WebControls.HyperLink ReturnLink;

        protected override void InitializeCulture()
        {
            // Tools.SetUserLanguage runs before the base culture setup, during the culture phase
            // that comes before resource lookups such as the one in Page_Load.
            Tools.SetUserLanguage();
            base.InitializeCulture();
        }

        protected void Page_Load(object sender, EventArgs e)
        {
            // The aspxerrorpath query value is HTML-encoded before it is placed into the message;
            // if it is absent, HtmlEncode gives null and the placeholder is filled with an empty
            // string.
            MessageLabel.Text = string.Format(GetLocalResourceObject("PageNotFoundMessage").ToString(),
                HttpUtility.HtmlEncode(Request.QueryString["aspxerrorpath"]));
            ReturnLink.Focus();
            // The setting must equal "True", ignoring case; a missing setting leaves the default
            // page unchanged.
            if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
            {
                DirectoryInfo applicationPath = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
                // GetFiles searches only the top level of the base directory, not its subfolders.
                if (applicationPath.GetFiles("PageNotFound.js").Length > 0)
                {
                    headerImage.Visible = false;
                    headerSubimage.Visible = false;
                    headerUnderline.Visible = false;
                    HtmlGenericControl scriptObj = new HtmlGenericControl("script");
                    scriptObj.Attributes.Add("type", "text/javascript");
                    scriptObj.Attributes.Add("src", "PageNotFound.js");
                    mainBody.Controls.Add(scriptObj);
                }
            }
        }
    }
}
