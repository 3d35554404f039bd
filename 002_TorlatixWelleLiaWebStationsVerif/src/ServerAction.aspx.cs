/*
 * Handles background posts that start or finish a batch rule check on the application server.
 * Page_Load splits the raw body, takes the action name from the second component and its argument
 * from the fourth, copies the user's credentials from UserSettings into fields, and dispatches
 * through doAction. Each action builds a web-service proxy configured by initialize, which may
 * start impersonation that the action's finally block undoes. Every exception is logged and
 * swallowed.
 */
using System;
using System.Configuration;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.Security.Principal;
using System.Threading;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class ServerAction : System.Web.UI.Page
	{
		protected System.Web.UI.HtmlControls.HtmlForm mainForm;

		protected void Page_Load(object sender, System.EventArgs e)
		{
			try
			{
				Response.Cache.SetCacheability(HttpCacheability.NoCache);

				string body;
				using (Stream requestStream = Request.InputStream)
				using (StreamReader requestStreamReader = new StreamReader(requestStream))
				{
					body = requestStreamReader.ReadToEnd();
				}

				string[] bodyComponents = body.Split(Resources.NonLocalizedResources.ServerActionBodySeparators.ToCharArray());
				// Enum.Parse throws on an unknown action name. The catch below logs it, and the
				// form renders without result attributes.
				ServerActionType actionType = (ServerActionType)Enum.Parse(typeof(ServerActionType), bodyComponents[1]);
				_ticket = UserSettings.AuthTicket;
				_login = UserSettings.UserLogin;

				int backslashIndex = _login.IndexOf('\\');
				if (backslashIndex != -1)
				{
					_domain = _login.Substring(0, backslashIndex);
					_login = _login.Substring(backslashIndex + 1);
				}
				_password = UserSettings.UserPassword;
				string argument = bodyComponents[3];

				doAction(actionType, argument);
			}
			catch (Exception exc)
			{
				ApplicationLogger.WriteExceptionToLog(exc);
			}
		}

		private void initialize(WelleLiaWebServiceApiVersion2 server)
		{
			validateCertificate();

			// Default Windows credentials are used only when both the ticket and the password are
			// empty.
			bool useDefaultCredentials = _ticket.Length == 0 && _password.Length == 0;

			string destinationUri = Request.Url.Scheme + Uri.SchemeDelimiter + ConfigurationManager.AppSettings[Resources.NonLocalizedResources.ApplicationServerKey];

			server.CookieContainer = new CookieContainer();
			// A cookie carrying the client's IP address is set in every authentication mode.
			server.CookieContainer.SetCookies(new Uri(destinationUri), @"WelleLiaTmpClip=" + HttpContext.Current.Request.UserHostAddress);

			// The three modes, in priority order, are an auth-ticket cookie, impersonation of the
			// request's Windows identity, and pre-authenticated Basic credentials.
			if (!string.IsNullOrEmpty(_ticket))			
			{
				server.Credentials = CredentialCache.DefaultCredentials;
				server.CookieContainer.SetCookies(new Uri(destinationUri), UserSettings.AuthTicketCookieName + @"=" + _ticket);
			}
			else if (useDefaultCredentials)
			{
				server.Credentials = CredentialCache.DefaultCredentials;
				WindowsIdentity identity = (WindowsIdentity)HttpContext.Current.User.Identity;
				// The cast throws unless the request user is a Windows identity. The context is
				// kept in a field so the calling action's finally block can undo it.
				_impersonationContext = identity.Impersonate();
			}
			else
			{
				server.UseDefaultCredentials = false;
				server.PreAuthenticate = true;
				CredentialCache credentialCache = new CredentialCache();
				credentialCache.Add(new Uri(destinationUri + "/"), @"Basic", new NetworkCredential(_login, _password, _domain));
				server.Credentials = credentialCache;
			}
			// Default-credential calls, and setups without custom authentication, use the regular
			// handler suffix. All others use the external one.
			if (useDefaultCredentials || !Tools.AreNoCaseEqual(ConfigurationManager.AppSettings[Resources.NonLocalizedResources.UseCustomAuthenticationKey], Boolean.TrueString))
				server.Url = destinationUri + Resources.NonLocalizedResources.WebServiceHandlerSuffix;
			else
				server.Url = destinationUri + Resources.NonLocalizedResources.WebServiceExternalHandlerSuffix;
		}

		private void validateCertificate()
		{
			// ServicePointManager is process-wide, so the callback is installed only for HTTPS and
			// only if none is set yet. It accepts a certificate only when there are no SSL policy
			// errors.
			if (Tools.AreNoCaseEqual(Request.Url.Scheme, Uri.UriSchemeHttps) && ServicePointManager.ServerCertificateValidationCallback == null)
				ServicePointManager.ServerCertificateValidationCallback = new RemoteCertificateValidationCallback(certificateIsValid);
		}

		private static bool certificateIsValid(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors errors)
		{
			return errors == SslPolicyErrors.None;
		}

		private void doAction(ServerActionType actionType, string argument)
		{
			switch (actionType)
			{
				case ServerActionType.CheckErrorsForBatch: checkErrorsForBatch(argument); break;
				case ServerActionType.FinishBatchErrorCheck: finishBatchErrorCheck(argument); break;
				default: Tools.ArgumentAssert(false); break;
			}
		}

		/// <summary>
		/// The argument is "session task batch", separated by spaces.
		/// </summary>
		private void checkErrorsForBatch(string argument)
		{
			string[] argumentComponents = argument.Split(new char[] { ' ' });
			int sessionId = int.Parse(argumentComponents[0]);
			int taskId = int.Parse(argumentComponents[1]);
			int batchId = int.Parse(argumentComponents[2]);
			int waitingTime = 50;
			int requestId = 0;
			CheckRulesRequestStatus rcStatus = CheckRulesRequestStatus.Unknown;
			try
			{
				// A missing or non-numeric RuleCheckTimeoutInSeconds setting throws here and falls
				// back to 50 seconds.
				waitingTime = int.Parse(ConfigurationManager.AppSettings["RuleCheckTimeoutInSeconds"]);
			}
			catch (Exception exc)
			{
				ApplicationLogger.WriteExceptionToLog(exc);
				waitingTime = 50;
			}
			try
			{
				using (WelleLiaWebServiceApiVersion2 server = new WelleLiaWebServiceApiVersion2())
				{
					initialize(server);
					ServerRequest request = new ServerRequest();
					request.SessionId = sessionId;
					request.TaskId = taskId;
					request.BatchId = batchId;
					requestId = server.CreateRequest(request);
					DateTime startTime = DateTime.Now;
					// Polls about once per second until the request is Completed or Failed, or the
					// timeout passes. On timeout the last polled status is kept.
					while (DateTime.Now - startTime < TimeSpan.FromSeconds(waitingTime))
					{
						rcStatus = (CheckRulesRequestStatus)server.GetRequestStatus(requestId);
						if (rcStatus ==CheckRulesRequestStatus.Completed || rcStatus == CheckRulesRequestStatus.Failed)
							break;
						Thread.Sleep(1000);
					}
				}
			}
			catch
			{
				// Any failure reports request id 0 with status Failed, and finishBatchErrorCheck
				// skips deletion for id 0.
				requestId = 0;
				rcStatus = CheckRulesRequestStatus.Failed;
			}
			finally
			{
				if (_impersonationContext != null)
				{
					_impersonationContext.Undo();
					_impersonationContext.Dispose();
					_impersonationContext = null;
				}
			}
			// The results go out as attributes on the rendered form, with the status as its
			// integer value.
			mainForm.Attributes[Resources.NonLocalizedResources.RequestIdParameter] = requestId.ToString();
			mainForm.Attributes[Resources.NonLocalizedResources.RequestStatusParameter] = ((int)rcStatus).ToString();
		}

		private void finishBatchErrorCheck(string argument)
		{
			try
			{
				string[] argumentComponents = argument.Split(new char[] { ' ' });
				int sessionId = int.Parse(argumentComponents[0]);
				int requestId = int.Parse(argumentComponents[1]);
				using (WelleLiaWebServiceApiVersion2 server = new WelleLiaWebServiceApiVersion2())
				{
					initialize(server);
					// Nothing is deleted for an id of 0 or below, which is the value a failed
					// check reports.
					if (requestId > 0)
						server.DeleteRequest(requestId, sessionId);
				}
			}
			catch (Exception exc)
			{
				ApplicationLogger.WriteExceptionToLog(exc);
			}
			finally
			{
				if (_impersonationContext != null)
				{
					_impersonationContext.Undo();
					_impersonationContext.Dispose();
					_impersonationContext = null;
				}
			}
		}

		private string _domain = string.Empty, _login = string.Empty, _password = string.Empty, _ticket = string.Empty;
		private WindowsImpersonationContext _impersonationContext;
	}
}
