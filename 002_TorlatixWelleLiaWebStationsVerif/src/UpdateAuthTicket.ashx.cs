/*
 * An HTTP handler that calls the application server's auth check only when UseAuthenticationTicket
 * is "true" in any letter case, and otherwise does nothing.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System;
	using System.Configuration;
	using System.Web;

	public class UpdateAuthTicket : IHttpHandler {
		public void ProcessRequest(HttpContext context) {
			if (bool.TrueString.Equals(ConfigurationManager.AppSettings["UseAuthenticationTicket"], StringComparison.OrdinalIgnoreCase)) {
				ApplicationServerWrapper.CheckAuth();
			}
		}
		public bool IsReusable {get {return false;}}
	}
}
