/*
 * Hooks ASP.NET application and session lifecycle events to handle errors and record session entry
 * and exit. When an unhandled error occurs, the exception is put in session state, the server
 * error is cleared and the request is transferred to ErrorPage.aspx. If that fails, a short
 * HTML-encoded message is written directly to the response. Session_Start stores connection
 * attributes in the session and logs an entry event, and Session_End reads those same attributes
 * back to log the exit.
 */
using System;

namespace ASP {
    /// <summary>
    /// Summary description for Global.
    /// </summary>
    [System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class global_asax : System.Web.HttpApplication {
        #pragma warning disable 1591

        private void Application_Start(object sender, EventArgs e) {
            // Code that runs on application startup
        }
        
        private void Application_End(object sender, EventArgs e) {
            //  Code that runs on application shutdown

        }
        
        private void Application_Error(object sender, EventArgs e) {
            // Get the exception object.

            Exception exc = Server.GetLastError();
            // Any exception from the session write or the transfer drops into the catch, which
            // writes a plain message instead.
            try {
                if (Session != null) {
                    // Make it available to our error page.
                    Session["LastError"] = exc;
                }
                
                // Clear the error from the server.
                Server.ClearError();

                // Redirect the user to a friendly error page
                Server.Transfer("ErrorPage.aspx");
            }
            catch {
                // When exc is null the details are empty, so the output is only "Critical error
                // occurs: ".
                string excDetails = (exc!=null)?(": "+exc.Message):string.Empty;
                Response.Write("Critical error occurs: " + System.Web.HttpUtility.HtmlEncode(excDetails));
            }            
        }


        private void Session_Start(object sender, EventArgs e) {
            ApplicationServerHelper helper = new ApplicationServerHelper();
            string strConn = helper.ConnectionString;

            // With no connection string nothing is stored, so Session_End reads an empty string
            // and skips the exit log.
            if (!string.IsNullOrEmpty(strConn)) {
                // The enum is stored as an int and cast back to SupportedSQLType in Session_End.
                int sqlType = (int)(SqlDBManager.GetCurrentSQLType());
                int userId = SqlDBManager.GetCurrentUserId();
                string userName = User.Identity.Name;

                Utility.StoreInSessionConnectionAttributes(Session, strConn, sqlType, userName, userId);
                SqlDBManager.WriteEntryEventToLog(userName);
            }
        }

        private void Session_End(object sender, EventArgs e) {
            // Uses the values stored at session start rather than the helper or the current User.
            string strConn = Utility.GetFromSessionConnectionString(Session);

            if (!string.IsNullOrEmpty(strConn)) {
                string userName = Utility.GetFromSessionCurrentUser(Session);
                int sqlType = Utility.GetFromSessionCurrentSQLType(Session);
                int userId = Utility.GetFromSessionCurrentUserId(Session);

                SqlDBManager.WriteExitEventToLog(strConn,
                                                 userName,
                                                 (SqlDBManager.SupportedSQLType)sqlType,
                                                 userId);
            }
        }

        #pragma warning restore 1591
    }
}
