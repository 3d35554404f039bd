/*
 * Runs the chain of asynchronous SOAP calls that gets a task ready for the front-office station.
 * The chain opens a session, saves its id as a user setting, opens the task, adds the batch to a
 * stored stage list and then asks for a ticket. Each completion handler starts the next call, so
 * GetTask only starts the chain, and TaskOpened reports that every step succeeded. Session and
 * ticket ids are shared with the rest of the application through App.GeneralInformation. A failed
 * step logs the error, closes the session, shows an error window and then navigates to the task
 * page.
 */
using System;
using System.Net;
using System.Text;
using System.Windows;
using System.Windows.Browser;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServer;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class ApplicationServerWrapper
    {
        #region Constants

        // Session
        public const Int32 FrontOfficeRoleType = 13;
        public const Int32 FrontOfficeStationType = 11;
        public const Int32 FrontOfficeTicketType = 11;

        #endregion
        
        #region Delegates and events

        /// <summary>
        /// Raised only by ticketObtained, after the ticket id is stored, so subscribers can read a
        /// valid SessionId and TicketId.
        /// </summary>
        public event EventHandler TaskOpened;
        #endregion

        #region Fields
        private WelleLiaWebServiceSoapClient _proxy;
		#endregion

        #region Functions

        /// <summary>
        /// The scheme of ApplicationServerUri chooses which named endpoint configuration is used,
        /// but the address is always taken from WebServiceUri.
        /// </summary>
        public ApplicationServerWrapper()
        {
            if (Verification.App.GeneralInformation.ApplicationServerUri.Scheme == Uri.UriSchemeHttps)
            {
                _proxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpsEndpoint");
            }
            else
            {
                _proxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpEndpoint");
            }
            _proxy.Endpoint.Address = new EndpointAddress(Verification.App.GeneralInformation.WebServiceUri.AbsoluteUri);
        }

        /// <summary>
        /// Adds authentication to the next call. If the client HTTP stack is in use and a ticket
        /// cookie exists, the ticket is sent as a cookie. Otherwise, if a password is set, a
        /// Basic-style Authorization header is added. It reads OperationContext.Current, so callers
        /// run it inside an OperationContextScope. Any exception is logged rather than thrown, and
        /// the call then goes out without the header.
        /// </summary>
        private void setCredentials()
        {
            string ticketId = Verification.App.GeneralInformation.UseClientHttp ? Verification.App.GetCookieValue(Verification.App.TicketCookieName, "") : "";
            if (!string.IsNullOrEmpty(ticketId))
            {
                // A new container replaces any cookies from earlier calls, and the cookie is
                // scoped to the scheme and host of the web service only.
                _proxy.CookieContainer = new CookieContainer();
                _proxy.CookieContainer.SetCookies(new Uri(Verification.App.GeneralInformation.WebServiceUri.Scheme + Uri.SchemeDelimiter + Verification.App.GeneralInformation.WebServiceUri.Host), Verification.App.TicketCookieName + "=" + ticketId);
            }
            else
            {
                if (Verification.App.GeneralInformation.UserPassword.Length > 0)
                {
                    try
                    {
                        // The header value is Base64 of the UTF-8 bytes of login, separator and
                        // password, placed after the basic-credentials prefix.
                        byte[] bytes = Encoding.UTF8.GetBytes(Verification.App.GeneralInformation.UserDomainAndLogin + NonLocalizedStrings.SoapLoginPasswordSeparator + Verification.App.GeneralInformation.UserPassword);
                        string headerValue = Convert.ToBase64String(bytes);
                        HttpRequestMessageProperty requestMessage = new HttpRequestMessageProperty();
                        OperationContext.Current.OutgoingMessageProperties.Add(HttpRequestMessageProperty.Name, requestMessage);
                        requestMessage.Headers[HttpRequestHeader.Authorization] = NonLocalizedStrings.SoapBasicCredentials + headerValue;
                    }
                    catch (Exception x)
                    {
                        Verification.ApplicationLogger.WriteExceptionToLog(x);
                    }
                }
            }
        }

        #endregion

        #region Main code
        
        /// <summary>
        /// Only starts the asynchronous chain and returns at once; the result arrives through
        /// TaskOpened or the error window.
        /// </summary>
        public void GetTask()
        {
            openNewSession();
        }

        private void openNewSession()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)_proxy.InnerChannel)) // область контекста для конкретного вызова метода
            {
                setCredentials();
                _proxy.OpenSessionExCompleted += new EventHandler<OpenSessionExCompletedEventArgs>(sessionOpened);
                _proxy.OpenSessionExAsync(FrontOfficeRoleType, FrontOfficeStationType);
            }
        } 

        /// <summary>
        /// A failed or negative session check is logged and a new session is opened; a confirmed
        /// session continues as if it had just been opened.
        /// </summary>
        private void isSessionExists(object sender, IsSessionExistsCompletedEventArgs e)
        {
            if (e.Error != null || e.Result == false)
            {
                ApplicationLogger.WriteExceptionToLog(e.Error ?? new InvalidOperationException("Session " + Verification.App.GeneralInformation.SessionId + " does not exist."));
                openNewSession();
            }
            else
                sessionOpenedSuccessfully(Verification.App.GeneralInformation.SessionId);
        }

        /// <summary>
        /// A failure here is not a licence error, so the error window shows only the "cannot open
        /// batch" text.
        /// </summary>
        private void sessionOpened(object sender, OpenSessionExCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                ApplicationLogger.WriteExceptionToLog(e.Error);
                showTaskOpenErrorWindow(false);
            }
            else
                sessionOpenedSuccessfully(e.Result);
        }

        /// <summary>
        /// Asserts that the server returned a positive id, stores it, and saves it under the
        /// last-opened-session setting before the task is opened.
        /// </summary>
        private void sessionOpenedSuccessfully(int sessionId)
        {
            Verification.Assertions.OperationValid(sessionId > 0);
            Verification.App.GeneralInformation.SessionId = sessionId;
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)_proxy.InnerChannel))
            {
                setCredentials();
                ApplicationLogger.WriteMessageToLog("SetSettingValue method. SessionId = " + Verification.App.GeneralInformation.SessionId);
                _proxy.SetSettingValueCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(sessionStored);
                _proxy.SetSettingValueAsync(Verification.App.GeneralInformation.UserId, Verification.App.GeneralInformation.ProjectId, 0, "FrontOfficeLastOpenedSessionID", sessionId.ToString());
            }
        }

        /// <summary>
        /// Removes itself first because SetSettingValueCompleted is used again later, by
        /// batchStagesObtained. Left attached, that later completion would run this handler again
        /// and open the task a second time. The chain goes on without checking e.Error.
        /// </summary>
        private void sessionStored(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            _proxy.SetSettingValueCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(sessionStored);
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)_proxy.InnerChannel))
            {
                setCredentials();
                ApplicationLogger.WriteMessageToLog("OpenTask method. SessionId = " + Verification.App.GeneralInformation.SessionId + ". TaskId = " + Verification.App.GeneralInformation.TaskId + ".");
                _proxy.OpenTaskCompleted += new EventHandler<OpenTaskCompletedEventArgs>(taskOpened);
                _proxy.OpenTaskAsync(Verification.App.GeneralInformation.SessionId, Verification.App.GeneralInformation.TaskId);
            }
        }

        /// <summary>
        /// The root grid is rebuilt and the session is closed before the window opens. When the
        /// window closes, errorWindowClosed navigates away. A licence error adds the "cannot get
        /// ticket" text to the message.
        /// </summary>
        private void showTaskOpenErrorWindow(bool isLicenseError)
        {
            Verification.App.ControlTreeRoot.CreateRootGrid();
            closeCurrentSession();
            Verification.UnexpectedErrorChildWindow window = new Verification.UnexpectedErrorChildWindow(Verification.StrRes.WebVerificationStation, isLicenseError ? Verification.StrRes.CannotOpenBatch + Verification.StrRes.CannotGetTicket : Verification.StrRes.CannotOpenBatch);
            window.Closed += new EventHandler(errorWindowClosed);
            window.Show();
        }

        /// <summary>
        /// A SessionId of zero or less means no session is open, so nothing is sent. Otherwise
        /// AppClosing is set before the close request goes out.
        /// </summary>
        private void closeCurrentSession()
        {
            if (Verification.App.GeneralInformation.SessionId <= 0)
            {
                ApplicationLogger.WriteMessageToLog("SessionId = 0");
                return;

            }
            Verification.App.AppClosing = true;
		
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)_proxy.InnerChannel))
            {
                setCredentials();
                _proxy.CloseSessionCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(currentSessionClosed);
                _proxy.CloseSessionAsync(Verification.App.GeneralInformation.SessionId);
            }
        }
        /// <summary>
        /// SessionId is reset to 0 only when the close succeeds; after an error the old id stays in
        /// GeneralInformation.
        /// </summary>
        private void currentSessionClosed(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                ApplicationLogger.WriteExceptionToLog(e.Error);
            }
            else
            {
                ApplicationLogger.WriteMessageToLog("Session closed successfully. SessionId = " + Verification.App.GeneralInformation.SessionId);
                Verification.App.GeneralInformation.SessionId = 0;
            }
        }

        private void errorWindowClosed(object sender, EventArgs e)
        {
            navigateToBatchList();
        }

        private static void navigateToBatchList()
        {
            HtmlPage.Window.Navigate(new Uri(Verification.App.GetPageUrl(Verification.NonLocalizedStrings.GetTaskPage)));
        }

        /// <summary>
        /// Fails when there is an error or when the result is not true, with a synthetic exception
        /// logged in the second case. On success it reads the stored batch-stage setting.
        /// </summary>
        private void taskOpened(object sender, OpenTaskCompletedEventArgs e)
        {
            if (e.Error != null || e.Result != true)
            {
                ApplicationLogger.WriteExceptionToLog(e.Error ?? new InvalidOperationException("OpenTask method result is false"));
                showTaskOpenErrorWindow(false);
            }
            else
            {
                using (OperationContextScope scope = new OperationContextScope((IContextChannel)_proxy.InnerChannel))
                {
                    setCredentials();
                    _proxy.GetSettingValueCompleted += new EventHandler<GetSettingValueCompletedEventArgs>(batchStagesObtained);
                    _proxy.GetSettingValueAsync(Verification.App.GeneralInformation.UserId, Verification.App.GeneralInformation.ProjectId, 0, "FrontOfficeBatchStages");
                }
            }
        }

        /// <summary>
        /// Appends this batch as "BatchId;1" to the stored list. For example, with BatchId 42 a
        /// stored value of "7;1" becomes "7;1;42;1", and an empty or null value gives "42;1".
        /// </summary>
        private void batchStagesObtained(object sender, GetSettingValueCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                ApplicationLogger.WriteExceptionToLog(e.Error);
                showTaskOpenErrorWindow(false);
            }
            else
            {
                string stages = Verification.App.GeneralInformation.BatchId + ";1";
                if (!string.IsNullOrEmpty(e.Result))
                    stages = e.Result + ";" + stages;

                using (OperationContextScope scope = new OperationContextScope((IContextChannel)_proxy.InnerChannel))
                {
                    setCredentials();
                    _proxy.SetSettingValueCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(batchStagesUpdated);
                    _proxy.SetSettingValueAsync(Verification.App.GeneralInformation.UserId, Verification.App.GeneralInformation.ProjectId, 0, "FrontOfficeBatchStages", stages);
                }
            }
        }

        /// <summary>
        /// After the stage list is saved, a new ticket is requested for the current session with
        /// FrontOfficeTicketType.
        /// </summary>
        private void batchStagesUpdated(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                ApplicationLogger.WriteExceptionToLog(e.Error);
                showTaskOpenErrorWindow(false);
            }
            else
            {
                using (OperationContextScope scope = new OperationContextScope((IContextChannel)_proxy.InnerChannel))
                {
                    setCredentials();
                    _proxy.GetNewTicketCompleted += new EventHandler<GetNewTicketCompletedEventArgs>(ticketObtained);
                    _proxy.GetNewTicketAsync(Verification.App.GeneralInformation.SessionId, FrontOfficeTicketType);
                }
            }
        }

        /// <summary>
        /// Only this step reports a failure as a licence error. Success needs both a true result
        /// and a non-null ticketInfo before the ticket id is stored and TaskOpened is raised.
        /// </summary>
        private void ticketObtained(object sender, GetNewTicketCompletedEventArgs e)
        {
            if (e.Error != null || e.Result != true)
            {
                ApplicationLogger.WriteExceptionToLog(e.Error ?? new InvalidOperationException("GetNewTicket method result is false"));
                showTaskOpenErrorWindow(true);
            }
            else
            {
                Verification.Assertions.OperationValid(e.ticketInfo != null);
                Verification.App.GeneralInformation.TicketId = e.ticketInfo.TicketId;
                if (TaskOpened != null)
                    TaskOpened(this, EventArgs.Empty);
            }
        }

        #endregion
    }
}
