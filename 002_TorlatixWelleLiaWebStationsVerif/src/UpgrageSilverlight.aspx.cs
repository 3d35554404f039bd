/*
 * Shows the Silverlight upgrade page as built unless customization is enabled and
 * UpgradeSilverlight.js exists in the application base directory. In that case the three header
 * rows are hidden and that script is appended to the body.
 */
using System;
using System.IO;
using System.Web;
using System.Web.UI.HtmlControls;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class UpgrageSilverlight : System.Web.UI.Page
	{
		protected System.Web.UI.HtmlControls.HtmlGenericControl mainBody;
		protected System.Web.UI.HtmlControls.HtmlTableRow headerImage;
		protected System.Web.UI.HtmlControls.HtmlTableRow headerSubimage;
		protected System.Web.UI.HtmlControls.HtmlTableRow headerUnderline;

		protected override void InitializeCulture()
		{
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		protected void Page_Load(object sender, System.EventArgs e)
		{
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			Page.Error += Tools.Page_Error;

			if (!string.Equals(System.Configuration.ConfigurationManager.AppSettings["EnableCustomization"], Boolean.TrueString, StringComparison.OrdinalIgnoreCase))
				return;

			DirectoryInfo customizationDirectory = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);

			// The script is looked up by this exact name in the application base directory, not
			// relative to the request path.
			if (customizationDirectory.GetFiles("UpgradeSilverlight.js").Length == 0)
				return;

			headerImage.Visible = false;
			headerSubimage.Visible = false;
			headerUnderline.Visible = false;

			HtmlGenericControl scriptInclude = new HtmlGenericControl("script");
			scriptInclude.Attributes.Add("type", "text/javascript");
			scriptInclude.Attributes.Add("src", "UpgradeSilverlight.js");
			mainBody.Controls.Add(scriptInclude);
		}
	}
}
