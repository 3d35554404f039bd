/*
 * Serves the customizable start page. Unless customization is enabled in app settings and
 * HomePage.js exists in the application base directory, the user is sent straight to project
 * selection, with the EForm query flag choosing between the template and role variants. Otherwise
 * the request must carry a valid user id, available stations and a valid token. The page then
 * replaces the token, shows the stored language and appends HomePage.js to the body. Changing the
 * language stores it and reloads this page.
 */
using System;
using System.IO;
using System.Web;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class HomePage : System.Web.UI.Page
	{
		protected System.Web.UI.HtmlControls.HtmlGenericControl mainBody;
		protected System.Web.UI.WebControls.DropDownList LanguageCombo;
		protected System.Web.UI.HtmlControls.HtmlForm mainForm;

		protected override void InitializeCulture()
		{
			// Sets the stored user language before the base class sets up culture, so the
			// resources for this request use it.
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		protected void LanguageChanged(object sender, System.EventArgs e)
		{
			string selectedValue = LanguageCombo.SelectedItem.Value;
			if (!string.IsNullOrEmpty(selectedValue))
			{
				UserSettings.UserLanguage = selectedValue;
				// The redirect starts a new request, which runs InitializeCulture again after the
				// new language has been stored.
				Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.HomePagePath));
			}
		}

		protected void Page_Load(object sender, System.EventArgs e)
		{
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			Page.Error += Tools.Page_Error;

			// EForm=true, in any letter case, sends both redirects below to the template page
			// instead of the role page.
			bool readEForm = string.Equals(Request.QueryString["EForm"], Boolean.TrueString, StringComparison.OrdinalIgnoreCase);
			if (!string.Equals(System.Configuration.ConfigurationManager.AppSettings["EnableCustomization"], Boolean.TrueString, StringComparison.OrdinalIgnoreCase))
				Response.Redirect(Tools.AddTokenToUrl(readEForm ? (Resources.NonLocalizedResources.SelectProjectAndTemplatePageWithRedirect) : (Resources.NonLocalizedResources.SelectProjectAndRolePageWithRedirect)));

			DirectoryInfo customizationDirectory = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);

			if (customizationDirectory.GetFiles("HomePage.js").Length == 0)
				Response.Redirect(Tools.AddTokenToUrl(readEForm ? (Resources.NonLocalizedResources.SelectProjectAndTemplatePageWithRedirect) : (Resources.NonLocalizedResources.SelectProjectAndRolePageWithRedirect)));

			if (!ApplicationServerWrapper.CheckUserId() ||
				string.IsNullOrEmpty(UserSettings.StationsAvailable))
			{
				Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
				return;
			}
			if (!Tools.CheckToken(Request))
			{
				Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
				return;
			}

			// The incoming token is checked before the stored one is replaced.
			UserSettings.UserToken = Tools.GenerateUniqueUserToken();
			if (!Page.IsPostBack)
				LanguageCombo.SelectedValue = UserSettings.UserLanguage;

			mainBody.Attributes["userIdleTimeout"] = System.Configuration.ConfigurationManager.AppSettings["UserIdleTimeout"] ?? "0";
			mainBody.Attributes["onload"] = "pageLoaded()";

			HtmlGenericControl scriptInclude = new HtmlGenericControl("script");
			scriptInclude.Attributes.Add("type", "text/javascript");
			scriptInclude.Attributes.Add("src", "HomePage.js");
			mainBody.Controls.Add(scriptInclude);
		}
	}
}
