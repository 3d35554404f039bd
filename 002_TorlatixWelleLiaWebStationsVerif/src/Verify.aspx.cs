/*
 * Prepares the verification page for either regular or e-form work, chosen by EForm=true in the
 * query. Page_Load records taskId and roleId from the query as deferred values, runs the login,
 * station and token checks, and issues a new user token. It redirects when the project is unset or
 * the task or role belongs elsewhere. fillAttributes then copies user, project, task, queue and
 * server details into body attributes for the page script. The deferred ids are cleared only after
 * that, because fillAttributes reads them.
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
	public partial class Verify : Page
	{
		protected override void InitializeCulture()
		{
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		protected void Page_Load(object sender, EventArgs e)
		{
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			Response.Cache.SetNoStore();
			Page.Error += Tools.Page_Error;

			// A missing or non-numeric value leaves the id at 0, since TryParse sets its output to
			// 0 on failure.
			var taskIdParam = Request.QueryString["taskId"];
			int requestTaskId = 0;
			if (!string.IsNullOrEmpty(taskIdParam))
				int.TryParse(taskIdParam, out requestTaskId);

			var roleIdParam = Request.QueryString["roleId"];
			int requestRoleId = 0;
			if (!string.IsNullOrEmpty(roleIdParam))
				int.TryParse(roleIdParam, out requestRoleId);

			// The deferred ids are saved before the login checks, so they are already recorded if
			// one of those checks redirects. A role id is kept only together with a task id.
			if (requestTaskId > 0)
			{
				UserSettings.DeferredTaskId = requestTaskId;
				if (requestRoleId > 0)
					UserSettings.DeferredRoleId = requestRoleId;
			}

			// This flag picks the e-form or regular target for every redirect and setting below.
			bool needEForm = string.Equals(Request.QueryString["EForm"], true.ToString(), StringComparison.OrdinalIgnoreCase);

			if (!ApplicationServerWrapper.CheckUserId())
			{
				Response.Redirect(needEForm ? NonLocalizedResources.LoginEFormPagePath : NonLocalizedResources.LoginPagePath);
				return;
			}

			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase)
				&& string.IsNullOrEmpty(UserSettings.StationsAvailable))
			{
				Response.Redirect(needEForm ? NonLocalizedResources.LoginEFormPagePath : NonLocalizedResources.LoginPagePath);
				return;
			}

			if (!Tools.CheckToken(Request))
			{
				Response.Redirect(needEForm ? NonLocalizedResources.LoginEFormPagePath : NonLocalizedResources.LoginPagePath);
				return;
			}

			UserSettings.UserToken = Tools.GenerateUniqueUserToken();

			int currentProjectId = needEForm ? UserSettings.CurrentEFormProjectId : UserSettings.CurrentProjectId;
			if (currentProjectId <= 0)
			{
				Response.Redirect(Tools.AddTokenToUrl(needEForm ? NonLocalizedResources.SelectProjectAndTemplatePageNoRedirect
					: NonLocalizedResources.SelectProjectAndRolePageNoRedirect));
				return;
			}

			// A deferred task from an earlier request, other than the one asked for now, is
			// dropped when it belongs to another project. Example: deferred task 42 in project 7,
			// current project 3, no taskId in the query: both deferred ids become 0 and the user
			// goes to the task list.
			if (UserSettings.DeferredTaskId != requestTaskId && UserSettings.DeferredTaskId > 0 && currentProjectId !=
				ApplicationServerWrapper.GetTaskProperties(UserSettings.DeferredTaskId).ProjectId)
			{
				UserSettings.DeferredRoleId = 0;
				UserSettings.DeferredTaskId = 0;
				Response.Redirect(Tools.AddTokenToUrl(needEForm ? NonLocalizedResources.EFormTaskPagePath : NonLocalizedResources.QueueListPagePath));
				return;
			}

			// A requested task from another project sends the user to project selection with the
			// redirect variant; the one-argument Response.Redirect ends the request.
			if (requestTaskId > 0 && currentProjectId != ApplicationServerWrapper.GetTaskProperties(requestTaskId).ProjectId)
			{
				Response.Redirect(Tools.AddTokenToUrl(needEForm ? NonLocalizedResources.SelectProjectAndTemplatePageWithRedirect
					: NonLocalizedResources.SelectProjectAndRolePageWithRedirect));
			}

			// A role id is checked only when it names one of the user's verification roles for
			// this project; an unknown id is ignored. If the matching role differs from the
			// current role in type or name, or there is no current role, the user goes to
			// selection.
			if (requestRoleId > 0)
			{
				RoleProperties roleToCheck = null;

				foreach (var role in ApplicationServerWrapper.GetUserVerificationRolesForProject(currentProjectId))
				{
					if (role.ID == requestRoleId)
					{
						roleToCheck = role;
						break;
					}
				}

				if (roleToCheck != null && (UserSettings.UserRole == null || roleToCheck.Type != UserSettings.UserRole.Type || roleToCheck.Name != UserSettings.UserRole.Name))
				{
					Response.Redirect(Tools.AddTokenToUrl(needEForm ? NonLocalizedResources.SelectProjectAndTemplatePageWithRedirect
						: NonLocalizedResources.SelectProjectAndRolePageWithRedirect));
				}
			}

			// fillAttributes must run before the deferred ids are reset, because it falls back to
			// DeferredTaskId for the task attribute.
			ApplicationServerWrapper.TryCloseLastOpenedSession();
			fillAttributes();
			UserSettings.DeferredRoleId = 0;
			UserSettings.DeferredTaskId = 0;

			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
			{
				var info = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
				if (info.GetFiles("Verify.js").Length > 0)
				{
					mainBody.Attributes[NonLocalizedResources.EnableCustomizationAttribute] = HttpUtility.HtmlEncode("true");
					var source = new HtmlGenericControl("script");
					source.Attributes.Add("type", "text/javascript");
					source.Attributes.Add("src", "Verify.js");
					mainBody.Controls.Add(source);
				}
			}
		}

		private void fillAttributes()
		{
			mainBody.Attributes[NonLocalizedResources.UserIdAttribute] = UserSettings.UserId.ToString();
			mainBody.Attributes[NonLocalizedResources.UserLanguageAttribute] = UserSettings.UserLanguage;
            mainBody.Attributes[NonLocalizedResources.MachineNameAttribute] = HttpUtility.HtmlEncode(Request.UserHostName);
            mainBody.Attributes[NonLocalizedResources.ApplicationServerUrlAttribute] = HttpUtility.HtmlEncode(getApplicationServerUrl());

			// Custom authentication needs both a stored ticket or password and
			// UseCustomAuthenticationKey set to "True" in any case.
			bool useCustomAuthentication = (UserSettings.AuthTicket.Length > 0 || UserSettings.UserPassword.Length > 0)
				&& Tools.AreNoCaseEqual(true.ToString(), ConfigurationManager.AppSettings[NonLocalizedResources.UseCustomAuthenticationKey]);
			mainBody.Attributes[NonLocalizedResources.UseCustomAuthenticationAttribute] = useCustomAuthentication.ToString();
            mainBody.Attributes[NonLocalizedResources.UseCustomFormLayoutAttribute] = HttpUtility.HtmlEncode(
				ConfigurationManager.AppSettings[NonLocalizedResources.UseCustomFormLayout] ?? "false");
            mainBody.Attributes[NonLocalizedResources.DatabaseGuidAttribute] = UserSettings.ApplicationServerDatabaseGuid;

			bool needEForm = string.Equals(Request.QueryString["EForm"], true.ToString(), StringComparison.OrdinalIgnoreCase);
			// E-form pages get a flag instead of role data. The regular path reads
			// UserSettings.UserRole, so a role must be set.
			if (needEForm)
			{
				mainBody.Attributes[NonLocalizedResources.NeedEFormAttribute] = "true";
			}
			else
			{
				mainBody.Attributes[NonLocalizedResources.UserRoleAttribute] = UserSettings.UserRole.Type.ToString();
				mainBody.Attributes[NonLocalizedResources.RolePermissionsAttribute] = ((int)UserSettings.UserRole.Permissions).ToString();
			}

			mainBody.Attributes[NonLocalizedResources.ProjectIdAttribute] = needEForm ? UserSettings.CurrentEFormProjectId.ToString() : UserSettings.CurrentProjectId.ToString();
			mainBody.Attributes[NonLocalizedResources.ProjectGuidAttribute] = UserSettings.CurrentProjectGuid.ToString();
			mainBody.Attributes[NonLocalizedResources.ProjectNameAttribute] = HttpUtility.HtmlEncode(UserSettings.CurrentProjectName);

			string requestTaskIdString = Request.QueryString["taskId"];
			// The task id comes from the query if present, else from a deferred task above 0, else
			// from the current task.
			if (!String.IsNullOrEmpty(requestTaskIdString))
			{
				mainBody.Attributes[NonLocalizedResources.TaskIdAttribute] = HttpUtility.HtmlEncode(requestTaskIdString);
			}
			else
			{
				mainBody.Attributes[NonLocalizedResources.TaskIdAttribute] = UserSettings.DeferredTaskId > 0 ? 
					UserSettings.DeferredTaskId.ToString() : UserSettings.CurrentTaskId.ToString();
			}

			string requestFromDocView = Request.QueryString["fromDocView"];
			if (!String.IsNullOrEmpty(requestFromDocView))
			{
				mainBody.Attributes[NonLocalizedResources.ReturnToDocViewAttribute] = HttpUtility.HtmlEncode(requestFromDocView);
			}

			mainBody.Attributes[NonLocalizedResources.QueueIdAttribute] = UserSettings.CurrentQueueStageIds;
			mainBody.Attributes[NonLocalizedResources.AvailableQueueIdsAttribute] = UserSettings.AvailableQueueIds;
			mainBody.Attributes[NonLocalizedResources.EnabledQueueIdsAttribute] = UserSettings.EnabledQueueIds;

			// With hashed page access the body carries the user token itself; otherwise it carries
			// Tools.UserTokenParameter.
			mainBody.Attributes["token"] = Tools.UseHashedPageAccess() ? UserSettings.UserToken : Tools.UserTokenParameter;
			mainBody.Attributes["userIdleTimeout"] = ConfigurationManager.AppSettings["UserIdleTimeout"] ?? "0";

			mainBody.Attributes["onload"] = "pageLoaded()";

            fillPreProcessing();
        }

		private string getApplicationServerUrl()
		{
			Uri thisApplicationUri = HttpContext.Current.Request.Url;
			string asKeyValue = ConfigurationManager.AppSettings[NonLocalizedResources.ApplicationServerKey];
			// Any configured application server other than localhost is used as the host, with the
			// current request's scheme.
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
				// A colon after the second-to-last slash means the page sits directly under
				// host:port. The result is then localhost when the URL contains it, else this
				// server's machine name, with no port.
				if (thisApplicationUri.AbsoluteUri.LastIndexOf(':', lastIndex - 1) > secondLast)
				{
					if (Request.Url.AbsoluteUri.Contains("localhost"))
						return thisApplicationUri.Scheme + "://" + "localhost";
					else
						return thisApplicationUri.Scheme + "://" + Server.MachineName;
				}
				else
				{
					// Otherwise the text up to the second-to-last slash is cut back by one more
					// segment when a path remains. Example: a path /app/page.aspx after host:port
					// yields scheme, host and port only, and /proxy/app/page.aspx yields the same,
					// dropping both proxy and app.
					string applicationPath = Request.Url.AbsoluteUri.Substring(0, secondLast);
					int lastSlash = applicationPath.LastIndexOf('/');
					return lastSlash > applicationPath.IndexOf("://") + 2 ? applicationPath.Substring(0, lastSlash) : applicationPath;
				}
			}
		}

        private void fillPreProcessing()
        {
            // With no batch type settings, the preprocessing attribute is not written at all.
            var batches = UserSettings.BatchTypesProperties;
            if (batches == null)
                return;

            string command = string.Empty;

            foreach (BatchTypeProperties batch in batches)
            {
                foreach (ProcessingStage stage in batch.ProcessingStages)
                {
                    if (stage.PreProcessing != null)
                    {
                        // Each stage with preprocessing adds the batch id, stage external id and
                        // preprocessing external id joined by underscores and followed by a comma.
                        // Batch 5, stage 2, preprocessing 9 adds "5_2_9,". If no stage has
                        // preprocessing, the attribute is an empty string.
                        command += batch.Id.ToString() + "_" + stage.ExternalId.ToString() + "_" + stage.PreProcessing.ExternalId.ToString() + ",";
                    }
                }
            }

            mainBody.Attributes[NonLocalizedResources.PreProcessingAttribute] = command;
        }
	}
}
