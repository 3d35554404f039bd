/*
 * Prepares the regular data verification page. After the login, station and token checks it issues
 * a fresh user token and requires a current project, then fillAttributes writes user, project,
 * service and task details onto the body element for the page script. Its redirects go to the
 * regular login and project-and-role pages, and it reads no deferred task or role.
 */
using System;
using System.Configuration;
using System.IO;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class VerifyData : Page
    {
        protected override void InitializeCulture()
        {
            Tools.SetUserLanguage();
            base.InitializeCulture();
        }

        protected void Page_Load(object sender, EventArgs e)
        {
            Response.Cache.SetCacheability(HttpCacheability.NoCache);
            Page.Error += Tools.Page_Error;

            if (!ApplicationServerWrapper.CheckUserId())
            {
                Response.Redirect(NonLocalizedResources.LoginPagePath);
                return;
            }

            // EnableCustomization is compared with true.ToString(), that is "True", ignoring case;
            // only in that mode does an empty StationsAvailable force login.
            if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], true.ToString(), StringComparison.OrdinalIgnoreCase)
                && string.IsNullOrEmpty(UserSettings.StationsAvailable))
            {
                Response.Redirect(NonLocalizedResources.LoginPagePath);
                return;
            }

            if (!Tools.CheckToken(Request))
            {
                Response.Redirect(NonLocalizedResources.LoginPagePath);
                return;
            }

            UserSettings.UserToken = Tools.GenerateUniqueUserToken();

            if (UserSettings.CurrentProjectId <= 0)
            {
                Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectAndRolePageNoRedirect));
                return;
            }

            ApplicationServerWrapper.TryCloseLastOpenedSession();
            fillAttributes();

            // If VerifyData.js exists in the application base directory, the body is flagged for
            // customization and a script tag loading that file is appended.
            if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], true.ToString(), StringComparison.OrdinalIgnoreCase))
            {
				var info = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
				if (info.GetFiles("VerifyData.js").Length > 0)
				{
					mainBody.Attributes[NonLocalizedResources.EnableCustomizationAttribute] = HttpUtility.HtmlEncode("true");
					var source = new HtmlGenericControl("script");
					source.Attributes.Add("type", "text/javascript");
					source.Attributes.Add("src", "VerifyData.js");
					mainBody.Controls.Add(source);
				}
            }
        }

        private void fillAttributes()
        {
			mainBody.Attributes[NonLocalizedResources.UserIdAttribute] = UserSettings.UserId.ToString();
            // Reads UserSettings.UserRole.Type, so a role must already be chosen.
            mainBody.Attributes[NonLocalizedResources.UserRoleAttribute] = UserSettings.UserRole.Type.ToString();
			mainBody.Attributes[NonLocalizedResources.UserLanguageAttribute] = UserSettings.UserLanguage;
			mainBody.Attributes[NonLocalizedResources.MachineNameAttribute] = HttpUtility.HtmlEncode(Request.UserHostName);

			// Custom authentication needs a stored ticket or password and the setting equal to
			// "True". It also selects the external handler suffixes below.
			bool useCustomAuthentication = (UserSettings.AuthTicket.Length > 0 || UserSettings.UserPassword.Length > 0) 
                && Tools.AreNoCaseEqual(true.ToString(), ConfigurationManager.AppSettings[NonLocalizedResources.UseCustomAuthenticationKey]);

            // Each service URL starts from its own call to getApplicationServerUrl and adds the
            // web or file handler suffix, using the external one under custom authentication.
            string applicationWebServiceUrl = getApplicationServerUrl();
            applicationWebServiceUrl += (useCustomAuthentication) ? NonLocalizedResources.WebServiceExternalHandlerSuffix : NonLocalizedResources.WebServiceHandlerSuffix;

            string applicationFileServiceUrl = getApplicationServerUrl();
            applicationFileServiceUrl += (useCustomAuthentication) ? NonLocalizedResources.FileServiceExternalHandlerSuffix : NonLocalizedResources.FileServiceHandlerSuffix;

            mainBody.Attributes[NonLocalizedResources.FileServiceUrlAttribute] = HttpUtility.HtmlEncode(applicationFileServiceUrl);
            mainBody.Attributes[NonLocalizedResources.WebServiceUrlAttribute] = HttpUtility.HtmlEncode(applicationWebServiceUrl);
            mainBody.Attributes[NonLocalizedResources.UseCustomAuthenticationAttribute] = useCustomAuthentication.ToString();

			mainBody.Attributes[NonLocalizedResources.ProjectIdAttribute] = UserSettings.CurrentProjectId.ToString();
			mainBody.Attributes[NonLocalizedResources.ProjectGuidAttribute] = UserSettings.CurrentProjectGuid.ToString();
			mainBody.Attributes[NonLocalizedResources.ProjectNameAttribute] = HttpUtility.HtmlEncode(UserSettings.CurrentProjectName);

			mainBody.Attributes["token"] = Tools.UseHashedPageAccess() ? UserSettings.UserToken : Tools.UserTokenParameter;

			mainBody.Attributes["userIdleTimeout"] = ConfigurationManager.AppSettings["UserIdleTimeout"] ?? "0";

			mainBody.Attributes["onload"] = "pageLoaded()";

			// The task id comes from the query, HTML-encoded, or else from CurrentTaskId.
			string requestTaskIdString = Request.QueryString["taskId"];
			if (!String.IsNullOrEmpty(requestTaskIdString))
			{
				mainBody.Attributes[NonLocalizedResources.TaskIdAttribute] = HttpUtility.HtmlEncode(requestTaskIdString);
			}
			else
			{
				mainBody.Attributes[NonLocalizedResources.TaskIdAttribute] = UserSettings.CurrentTaskId.ToString();
			}

			string requestFromDocView = Request.QueryString["fromDocView"];
            // The return-to-document-view attribute is written only when fromDocView is present in
            // the query.
            if (!String.IsNullOrEmpty(requestFromDocView))
            {
                mainBody.Attributes[NonLocalizedResources.ReturnToDocViewAttribute] = HttpUtility.HtmlEncode(requestFromDocView);
            }
        }

		private string getApplicationServerUrl()
		{
			Uri thisApplicationUri = HttpContext.Current.Request.Url;
			string asKeyValue = ConfigurationManager.AppSettings[NonLocalizedResources.ApplicationServerKey];
			// A configured server other than localhost is returned with the request's scheme. For
			// localhost the host is derived from the request URL as below.
			if (!asKeyValue.Equals("localhost", StringComparison.OrdinalIgnoreCase))
			{
				return thisApplicationUri.Scheme + "://" + asKeyValue;
			}
			else
			{
				//Without redirect, we can determine the real address of thisApplicationUri dir.
				//But after redirect, the thisApplicationUri is the thisApplicationUri of the redirect target.
				//So the application path should be obtained from request url.
				//In some cases it is proxy path (for example, http://192.168.44.19:47301/Authentication/wstation/login.aspx),
				//but in some cases it is real path (for example, http://192.168.44.19:47301/wstation/login.aspx).
				//So parsing is needed

				int lastIndex = thisApplicationUri.AbsoluteUri.LastIndexOf('/');
				Tools.ArgumentAssert(lastIndex > 0);
				int secondLast = thisApplicationUri.AbsoluteUri.LastIndexOf('/', lastIndex - 1);
				Tools.ArgumentAssert(secondLast > 0);
				// For a page directly under host:port, the port colon lies after the
				// second-to-last slash, which gives localhost or the machine name without the
				// port. For /app/page.aspx, the text before the slash preceding app is kept:
				// scheme, host and port.
				if (thisApplicationUri.AbsoluteUri.LastIndexOf(':', lastIndex - 1) > secondLast)
				{
					if (Request.Url.AbsoluteUri.Contains("localhost"))
						return thisApplicationUri.Scheme + "://" + "localhost";
					else
						return thisApplicationUri.Scheme + "://" + Server.MachineName;
				}
				else
				{
					string applicationPath = Request.Url.AbsoluteUri.Substring(0, secondLast);
					int lastSlash = applicationPath.LastIndexOf('/');
					return lastSlash > applicationPath.IndexOf("://") + 2 ? applicationPath.Substring(0, lastSlash) : applicationPath;
				}
			}
		}
	}
}
