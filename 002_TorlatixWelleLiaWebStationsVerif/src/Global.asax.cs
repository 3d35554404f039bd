using System;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Xml.Linq;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class Global : HttpApplication
    {
		protected void Application_Error(object sender, EventArgs e)
		{
			Exception lastError = null;
			try
			{
				lastError = Server.GetLastError();
				// Ignore HttpExceptions without debug info (likely browser missing resources for style sheets and such)
				HttpException httpError = lastError as HttpException;
				if (httpError != null && (httpError.GetHttpCode() == 404))
					return;

				if (Context.Session != null)
				{
					// Store the last error to session in order to use it from the error page
					Context.Session["LastServerError"] = lastError;
				}

				Server.ClearError();

                Server.Transfer(NonLocalizedResources.ServerErrorPagePath);
			}
			catch (Exception ex)
			{
				// An exception could've occured even in the error handling routine, so we should be sure to catch it and do something sensible
				// This is the code that is supposed to cause the appearance of HTTP 500 error page
				string message = "<b>Critical error occured:</b><br>" + HttpUtility.HtmlEncode(ex.Message) + "<br><b>StackTrace:</b><br>" + getStackTrace(ex);

				// Add the description of original error, if it's being handled now
				if (lastError != null)
				{
					message += "<br><br><b>During exception handling:</b><br>" + HttpUtility.HtmlEncode(lastError.Message) + "<br><b>StackTrace:</b><br>" + getStackTrace(lastError);
				}

				Response.Write(message);
				Server.ClearError();
			}
		}

		private string getStackTrace(Exception error)
		{
			string stackTrace = error.StackTrace;
			if (string.IsNullOrEmpty(stackTrace) || stackTrace.Length <= 6)
			{
				return HttpUtility.HtmlEncode(stackTrace ?? string.Empty);
			}

			stackTrace = HttpUtility.HtmlEncode(stackTrace.Remove(0, 6));
			return stackTrace.Replace(" at ", " <br> ");
		}
	}
}
