/*
 * Wraps the asynchronous calls of a SOAP web service client so that derived classes can run
 * several remote calls one after another as a single sequence. A derived class hands
 * ExecuteCommandSequence an enumerator, typically an iterator method, and each MoveNext runs its
 * code up to the next yield, where it starts one of the protected calls below. Every call opens an
 * operation context, attaches credentials, subscribes a one-shot completion handler and starts the
 * asynchronous request. The handler stores the reply in LastCommandResult and then resumes the
 * enumerator, so the next step can read the previous reply. A synchronous exception, a server
 * error or an unusable result is logged and reported through ExecutionFailed instead, and the
 * handler does not resume the sequence.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Net;
using System.Text;
using Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    /// <summary>
    /// Defines a class that encapsulates asynchronous 
    /// calls of Application Server Web Service
    /// </summary>
    public abstract class AsyncApplicationServerBase
    {
        #region Constants

        /// <summary>
        /// Stage type codes in the integer form taken by the stageType and sendToStageType
        /// parameters of GetAvailableTasksExt, GetTaskEx and CloseTaskEx; each trailing comment
        /// gives the matching symbolic name.
        /// </summary>
        public const int ImportStageType = 100; //STT_Import
        public const int RecognitionStageType = 200; //STT_Recognition
        public const int DataVerificationStageType = 400; //STT_DataVerification
        public const int DataVerificationPostProcessingStageType = 410; //STT_DataVerificationPostProcessing
        public const int VerificationPreProcessingStageType = 490; //STT_VerificationPreProcessing
        public const int VerificationStageType = 500; //STT_Verification
        public const int VerificationPostProcessingStageType = 510; //STT_VerificationPostProcessing
        public const int ExportPreProcessingStageType = 780; //STT_ExportPreProcessing
        public const int ExportStageType = 800; //STT_Export
        public const int ProcessedStageType = 900; //STT_Processed
        public const int ExceptionsStageType = 1000; //STT_Exceptions

        /// <summary>
        /// Station type codes in the form taken by the stationType argument of OpenSessionEx. Data
        /// verification and verification use 13 and 12, the same numbers as the ticket types below.
        /// </summary>
        public const int DataVerificationStationType = 13; //DataVerificationStation
        public const int VerificationStationType = 12; //VerificationStation

        /// <summary>
        /// Ticket type codes in the form taken by the ticketType argument of GetNewTicket; they are
        /// separate constants from the station types even though the values match.
        /// </summary>
        public const int DataVerificationTicketType = 13;
        public const int VerificationTicketType = 12;

        /// <summary>
        /// Role codes in the form taken by the roleType argument of OpenSessionEx.
        /// </summary>
        public const int DataVerificatorRole = 2; //DataVerificatorRole
        public const int VerificatorRole = 3; //VerificatorRole
        public const int SeniorVerificatorRole = 6;
        public const int FrontOfficeOperatorRole = 13; //FrontOfficeOperator
        #endregion

        #region Fields

        #region Events

        /// <summary>
        /// Backing delegate for the ExecutionFailed event. The explicit accessors below add and
        /// remove handlers on it, and RaiseExecutionFailed invokes it.
        /// </summary>
        private EventHandler<RequestCompletedEventArgs> fExecutionFailed;

        #endregion

        #region Service

        /// <summary>
        /// The enumerator driven by executeNextCommand. ExecuteCommandSequence starts it, and each
        /// successful completion handler advances it by one step.
        /// </summary>
        private IEnumerator<int> _currentCommandSequence;
        /// <summary>
        /// A single client instance is shared by all calls. Handlers are therefore attached per
        /// call and detached again in the completion handler; otherwise handlers would pile up, and
        /// a later call of the same operation would resume the sequence once for every handler
        /// still attached.
        /// </summary>
        private WelleLiaWebServiceSoapClient _proxy;
        /// <summary>
        /// Reply of the most recent completed call, including failed ones, because every handler
        /// stores it before checking Error.
        /// </summary>
        private AsyncCompletedEventArgs _lastCommandResult;

        #endregion

        #endregion

        #region Constructors

        /// <summary>
        /// Picks the client endpoint configuration by the scheme of the task's service URI:
        /// "WelleLiaHttpsEndpoint" for https and "WelleLiaHttpEndpoint" for any other scheme.
        /// </summary>
        protected AsyncApplicationServerBase()
        {
            if (App.CurrentTask.TaskInformation.WebServiceUri.Scheme == Uri.UriSchemeHttps)
                _proxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpsEndpoint");
            else
                _proxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpEndpoint");
            // Replaces the address held in the endpoint configuration with the task's URI, so the
            // configuration supplies only the binding and the task decides where requests go.
            _proxy.Endpoint.Address = new EndpointAddress(App.CurrentTask.TaskInformation.WebServiceUri);
        }
        #endregion

        #region Properties

        /// <summary>
        /// After a resumed step, this holds the operation's specific event args instance, such as
        /// GetBatchCompletedEventArgs, which carries its Result.
        /// </summary>
        protected AsyncCompletedEventArgs LastCommandResult
        {
            get { return _lastCommandResult; }
        }

        #endregion

        #region Events

        /// <summary>
        /// The explicit accessors serialize subscription changes with lock(this).
        /// </summary>
        protected event EventHandler<RequestCompletedEventArgs> ExecutionFailed
        {
            add { lock (this) fExecutionFailed += value; }
            remove { lock (this) fExecutionFailed -= value; }
        }

        #endregion

        #region Methods

        #region Protected

        #region Common

        /// <summary>
        /// Starts a command sequence by running it to its first yield. It requires a non-null
        /// enumerator and no sequence already assigned, both checked through Assertions. After this
        /// returns, the sequence continues only from the completion handlers. When MoveNext finally
        /// returns false at the end of the enumerator, nothing further runs.
        /// </summary>
        protected void ExecuteCommandSequence(IEnumerator<int> commandSequence)
        {
            Assertions.ArgumentNotNull(commandSequence != null);
            Assertions.OperationValid(_currentCommandSequence == null);
            _currentCommandSequence = commandSequence;
            executeNextCommand();
        }

        /// <summary>
        /// Logs the error before notifying subscribers, so the error is recorded even when no
        /// handler is attached. It is used both for exceptions thrown while starting a call and for
        /// errors or invalid results reported by completion handlers, and it never advances the
        /// sequence.
        /// </summary>
        protected void RaiseExecutionFailed(Exception error)
        {
            Assertions.ArgumentNotNull(error != null);
            ApplicationLogger.WriteExceptionToLog(error);
            // Without subscribers the failure is only written to the log.
            if (fExecutionFailed != null)
                fExecutionFailed(this, new RequestCompletedEventArgs(error));
        }

        #endregion

        #region Web service

        #region Work with service

        /// <summary>
        /// Advances the sequence by one step. MoveNext runs the iterator body until its next yield,
        /// normally just after that body has started another web call, and its boolean result is
        /// ignored. An exception thrown by the iterator body itself is caught here and reported
        /// through ExecutionFailed. When no sequence has been assigned, this does nothing.
        /// </summary>
        private void executeNextCommand()
        {
            try
            {
                if (_currentCommandSequence != null)
                    _currentCommandSequence.MoveNext();
            }
            catch (Exception error)
            {
                RaiseExecutionFailed(error);
            }
        }

        #endregion

        #region Web calls

        #region Set credentials

        /// <summary>
        /// Attaches credentials to the outgoing request. It uses OperationContext.Current, so it is
        /// called only inside an OperationContextScope. When the task uses client HTTP and the
        /// ticket cookie has a value, that value is sent as a cookie. Otherwise, if a password is
        /// set, an Authorization header is built from the login, a separator and the password. When
        /// neither applies, nothing is added.
        /// </summary>
        private void setCredentials()
        {
            // The cookie is read only in client HTTP mode. In the other mode soapTicket stays
            // empty and the password branch is taken.
            string soapTicket = App.CurrentTask.TaskInformation.UseClientHttp ? App.GetCookieValue(App.TicketCookieName, "") : "";
            if (!String.IsNullOrEmpty(soapTicket))
            {
                // A new container replaces any previous one, so it holds only this ticket cookie.
                _proxy.CookieContainer = new CookieContainer();
                _proxy.CookieContainer.SetCookies(new Uri(App.CurrentTask.TaskInformation.WebServiceUri.Scheme + Uri.SchemeDelimiter + App.CurrentTask.TaskInformation.WebServiceUri.Host), App.TicketCookieName + "=" + soapTicket);
            }
            else
            {
                // Without a password no header is added, even if a login is set.
                if (App.CurrentTask.TaskInformation.UserPassword.Length > 0)
                {
                    // The login, separator and password are joined, encoded as UTF-8 and then as
                    // Base64. The header value is that Base64 text placed after the prefix
                    // resource.
                    byte[] temp = Encoding.UTF8.GetBytes(App.CurrentTask.TaskInformation.UserLogin + Resources.NonLocalizedStrings.SoapLoginPasswordSeparator + App.CurrentTask.TaskInformation.UserPassword);
                    string credentials = Convert.ToBase64String(temp);
                    HttpRequestMessageProperty httpRequestProperty = new HttpRequestMessageProperty();
                    // The property object is registered first and its header is filled in
                    // afterwards; since it is the same object, the header is still sent. Each web
                    // call opens its own scope, so this name is added once per scope.
                    OperationContext.Current.OutgoingMessageProperties.Add(HttpRequestMessageProperty.Name, httpRequestProperty);
                    httpRequestProperty.Headers[HttpRequestHeader.Authorization] = Resources.NonLocalizedStrings.SoapBasicCredentials + credentials;
                }
            }
        }

        #endregion

        #region CancelTask

        /// <summary>
        /// This is the template for each web call below. It opens a scope on the inner channel so
        /// setCredentials can reach OperationContext.Current, then reads, logs and checks the ids,
        /// subscribes the completion handler, and starts the request inside the scope so the
        /// credentials apply to it. Any exception along the way goes to RaiseExecutionFailed.
        /// Because the subscription comes after the checks, a failed check leaves no handler
        /// attached. This call cancels the current task by session and task id.
        /// </summary>
        protected void CancelTask()
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    int taskId = App.CurrentTask.TaskInformation.TaskId;
                    ApplicationLogger.WriteMessageToLog("CancelTask method. SessionId = " + sessionId + ". TaskId = " + taskId + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    Assertions.ArgumentValid(taskId > 0);
                    _proxy.CancelTaskCompleted += taskCanceled;

                    _proxy.CancelTaskAsync(sessionId, taskId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        /// <summary>
        /// Detaches itself first so it fires once per call, then records the reply. On success it
        /// resumes the sequence; on a server error it reports through ExecutionFailed and leaves
        /// the sequence stopped there. The other handlers follow the same pattern.
        /// </summary>
        private void taskCanceled(object sender, AsyncCompletedEventArgs e)
        {
            _proxy.CancelTaskCompleted -= taskCanceled;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region CloseSession

        /// <summary>
        /// Closes the given session. Unlike most calls, the id comes from the caller; it is still
        /// checked to be positive.
        /// </summary>
        protected void CloseSession(int sessionId)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    ApplicationLogger.WriteMessageToLog("CloseSession method. SessionId = " + sessionId + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    _proxy.CloseSessionCompleted += sessionClosed;

                    _proxy.CloseSessionAsync(sessionId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        /// <summary>
        /// Convenience overload that closes the current task's session.
        /// </summary>
        protected void CloseSession()
        {
            CloseSession(App.CurrentTask.TaskInformation.SessionId);
        }

        private void sessionClosed(object sender, AsyncCompletedEventArgs e)
        {
            _proxy.CloseSessionCompleted -= sessionClosed;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region CloseTaskEx

        /// <summary>
        /// Sends sendToStageType, for example ExportStageType (800), together with the current
        /// session and task ids. The stage code itself is not range-checked here.
        /// </summary>
        protected void CloseTaskEx(int sendToStageType)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    int taskId = App.CurrentTask.TaskInformation.TaskId;
                    ApplicationLogger.WriteMessageToLog("CloseTaskEx method. SessionId = " + sessionId + ". TaskId = " + taskId + ". StageType = " + sendToStageType + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    Assertions.ArgumentValid(taskId > 0);
                    _proxy.CloseTaskExCompleted += taskClosed;

                    _proxy.CloseTaskExAsync(sessionId, taskId, sendToStageType);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void taskClosed(object sender, AsyncCompletedEventArgs e)
        {
            _proxy.CloseTaskExCompleted -= taskClosed;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region DeleteBatch

        /// <summary>
        /// Deletes the current task's batch, identified by BatchId rather than TaskId, within the
        /// current session.
        /// </summary>
        protected void DeleteBatch()
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    int batchId = App.CurrentTask.TaskInformation.BatchId;
                    ApplicationLogger.WriteMessageToLog("DeleteBatch method. SessionId = " + sessionId + ". BatchId = " + batchId + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    Assertions.ArgumentValid(batchId > 0);
                    _proxy.DeleteBatchCompleted += batchDeleted;

                    _proxy.DeleteBatchAsync(sessionId, batchId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        /// <summary>
        /// A false Result is treated as failure, like a server error, and is reported as an
        /// InvalidOperationException. The sequence therefore continues only when the service
        /// returns true.
        /// </summary>
        private void batchDeleted(object sender, DeleteBatchCompletedEventArgs e)
        {
            _proxy.DeleteBatchCompleted -= batchDeleted;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else if (!e.Result)
                RaiseExecutionFailed(new InvalidOperationException("DeleteBatch method result is false."));
            else
                executeNextCommand();
        }

        #endregion

        #region GetAvailableTasksExt

        /// <summary>
        /// Unlike GetTaskEx, this also checks stageType, so a zero or negative stage code is
        /// rejected through Assertions before any request is made.
        /// </summary>
        protected void GetAvailableTasksExt(int stageType, bool onlyPrivateBatches)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    int projectId = App.CurrentTask.TaskInformation.ProjectId;
                    ApplicationLogger.WriteMessageToLog("GetAvailableTasksExt method. SessionId = " + sessionId + ". ProjectId = " + projectId + "StageType = " + stageType + ". OnlyPrivateBatches = " + onlyPrivateBatches + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    Assertions.ArgumentValid(projectId > 0);
                    Assertions.ArgumentValid(stageType > 0);
                    _proxy.GetAvailableTasksExtCompleted += tasksReceived;

                    _proxy.GetAvailableTasksExtAsync(sessionId, projectId, stageType, onlyPrivateBatches);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        /// <summary>
        /// Result is not checked here, so whatever list comes back, even an empty one, reaches the
        /// sequence as is.
        /// </summary>
        private void tasksReceived(object sender, GetAvailableTasksExtCompletedEventArgs e)
        {
            _proxy.GetAvailableTasksExtCompleted -= tasksReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region GetBatch

        /// <summary>
        /// Takes the batch id from the caller rather than from the task, and sends no session id.
        /// </summary>
        protected void GetBatch(int batchId)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    ApplicationLogger.WriteMessageToLog("GetBatch method. BatchId = " + batchId + ".");
                    Assertions.ArgumentValid(batchId > 0);
                    _proxy.GetBatchCompleted += batchPropertiesReceived;

                    _proxy.GetBatchAsync(batchId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        /// <summary>
        /// A null Result counts as failure, so a resumed sequence can rely on LastCommandResult
        /// holding a batch.
        /// </summary>
        private void batchPropertiesReceived(object sender, GetBatchCompletedEventArgs e)
        {
            _proxy.GetBatchCompleted -= batchPropertiesReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else if (e.Result == null)
                RaiseExecutionFailed(new InvalidOperationException("GetBatch method result is null."));
            else
                executeNextCommand();
        }

        #endregion

        #region GetBatchTypes

        /// <summary>
        /// Requests the batch types of the current project.
        /// </summary>
        protected void GetBatchTypes()
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int projectId = App.CurrentTask.TaskInformation.ProjectId;
                    ApplicationLogger.WriteMessageToLog("GetBatchTypes method. ProjectId = " + projectId + ".");
                    Assertions.ArgumentValid(projectId > 0);
                    _proxy.GetBatchTypesCompleted += batchTypesReceived;

                    _proxy.GetBatchTypesAsync(projectId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void batchTypesReceived(object sender, GetBatchTypesCompletedEventArgs e)
        {
            _proxy.GetBatchTypesCompleted -= batchTypesReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region GetBatchTypeTemplates

        /// <summary>
        /// batchTypeId may be zero here, unlike the other ids, which must be positive.
        /// </summary>
        protected void GetBatchTypeTemplates(int batchTypeId)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int projectId = App.CurrentTask.TaskInformation.ProjectId;
                    ApplicationLogger.WriteMessageToLog("GetBatchTypeTemplates method. ProjectId = " + projectId + ". BatchTypeId = " + batchTypeId + ".");
                    Assertions.ArgumentValid(projectId > 0);
                    Assertions.ArgumentValid(batchTypeId >= 0);
                    _proxy.GetBatchTypeTemplatesCompleted += batchTypeTemplatesReceived;

                    _proxy.GetBatchTypeTemplatesAsync(projectId, batchTypeId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void batchTypeTemplatesReceived(object sender, GetBatchTypeTemplatesCompletedEventArgs e)
        {
            _proxy.GetBatchTypeTemplatesCompleted -= batchTypeTemplatesReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region GetDetailedBatch

        /// <summary>
        /// Requests full details of the current task's batch.
        /// </summary>
        protected void GetDetailedBatch()
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int batchId = App.CurrentTask.TaskInformation.BatchId;
                    ApplicationLogger.WriteMessageToLog("GetDetailedBatch method. BatchId = " + batchId + ".");
                    Assertions.ArgumentValid(batchId > 0);
                    _proxy.GetDetailedBatchCompleted += batchInformationReceived;

                    _proxy.GetDetailedBatchAsync(batchId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        /// <summary>
        /// Same null-result rule as GetBatch, so a resumed step always finds a detailed batch in
        /// LastCommandResult.
        /// </summary>
        private void batchInformationReceived(object sender, GetDetailedBatchCompletedEventArgs e)
        {
            _proxy.GetDetailedBatchCompleted -= batchInformationReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else if (e.Result == null)
                RaiseExecutionFailed(new InvalidOperationException("GetDetailedBatch method result is null."));
            else
                executeNextCommand();
        }

        #endregion

        #region GetNewTicket

        /// <summary>
        /// ticketType is sent unchecked. DataVerificationTicketType (13) and VerificationTicketType
        /// (12) above are codes in this form.
        /// </summary>
        protected void GetNewTicket(int ticketType)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    ApplicationLogger.WriteMessageToLog("GetNewTicket method. SessionId = " + sessionId + ". TicketType = " + ticketType + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    _proxy.GetNewTicketCompleted += ticketReceived;

                    _proxy.GetNewTicketAsync(sessionId, ticketType);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void ticketReceived(object sender, GetNewTicketCompletedEventArgs e)
        {
            _proxy.GetNewTicketCompleted -= ticketReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region GetProcessingStagesExt

        /// <summary>
        /// Only the project id varies. The other three arguments are always -1, -1 and an empty
        /// string.
        /// </summary>
        protected void GetProcessingStagesExt()
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int projectId = App.CurrentTask.TaskInformation.ProjectId;
                    ApplicationLogger.WriteMessageToLog("GetProcessingStagesExt method. ProjectId = " + projectId + ".");
                    Assertions.ArgumentValid(projectId > 0);
                    _proxy.GetProcessingStagesExtCompleted += processingStagesReceived;

                    _proxy.GetProcessingStagesExtAsync(projectId, -1, -1, string.Empty);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void processingStagesReceived(object sender, GetProcessingStagesExtCompletedEventArgs e)
        {
            _proxy.GetProcessingStagesExtCompleted -= processingStagesReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region GetTaskDocuments

        /// <summary>
        /// Requests the documents of the current task by TaskId alone.
        /// </summary>
        protected void GetTaskDocuments()
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int taskId = App.CurrentTask.TaskInformation.TaskId;
                    ApplicationLogger.WriteMessageToLog("GetTaskDocuments method. TaskId = " + taskId + ".");
                    Assertions.ArgumentValid(taskId > 0);
                    _proxy.GetTaskDocumentsCompleted += documentsReceived;

                    _proxy.GetTaskDocumentsAsync(taskId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void documentsReceived(object sender, GetTaskDocumentsCompletedEventArgs e)
        {
            _proxy.GetTaskDocumentsCompleted -= documentsReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region GetTaskEx

        /// <summary>
        /// The fourth service argument is always true, and stageType is passed without a range
        /// check.
        /// </summary>
        protected void GetTaskEx(int stageType, bool needPersonalTask)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    int projectId = App.CurrentTask.TaskInformation.ProjectId;
                    ApplicationLogger.WriteMessageToLog("GetTaskEx method. SessionId = " + sessionId + ". ProjectId = " + projectId + ". StageType = " + stageType + ". NeedPersonalTask = " + needPersonalTask + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    Assertions.ArgumentValid(projectId > 0);
                    _proxy.GetTaskExtCompleted += taskReceived;

                    _proxy.GetTaskExtAsync(sessionId, projectId, stageType, true, needPersonalTask);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void taskReceived(object sender, GetTaskExtCompletedEventArgs e)
        {
            _proxy.GetTaskExtCompleted -= taskReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }
        #endregion

        #region GetTaskByStageIdEx

        /// <summary>
        /// Same request shape as GetTaskEx, but by stage id. The single id is wrapped in a stageIds
        /// collection, which the collection initializer fills through its Add method.
        /// </summary>
        protected void GetTaskByStageIdEx(int stageId, bool needPersonalTask)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    int projectId = App.CurrentTask.TaskInformation.ProjectId;
                    ApplicationLogger.WriteMessageToLog("GetTaskEx method. SessionId = " + sessionId + ". ProjectId = " + projectId + ". StageId = " + stageId + ". NeedPersonalTask = " + needPersonalTask + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    Assertions.ArgumentValid(projectId > 0);

                    var stageIds = new stageIds() {stageId};
                    _proxy.GetTaskByStageIdExtCompleted += taskByStageIdCompleted;

                    _proxy.GetTaskByStageIdExtAsync(sessionId, projectId, stageIds, true, needPersonalTask);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        /// <summary>
        /// Resumes on success without checking Result.
        /// </summary>
        private void taskByStageIdCompleted(object sender, GetTaskByStageIdExtCompletedEventArgs e)
        {
            _proxy.GetTaskByStageIdExtCompleted -= taskByStageIdCompleted;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }
        #endregion

        #region GetTaskInfoEx

        /// <summary>
        /// Requests the extended information of the current task.
        /// </summary>
        protected void GetTaskInfoEx()
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int taskId = App.CurrentTask.TaskInformation.TaskId;
                    ApplicationLogger.WriteMessageToLog("GetTaskInfoEx method. TaskId = " + taskId + ".");
                    Assertions.ArgumentValid(taskId > 0);
                    _proxy.GetTaskInfoExtCompleted += taskInfoReceived;

                    _proxy.GetTaskInfoExtAsync(taskId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void taskInfoReceived(object sender, GetTaskInfoExtCompletedEventArgs e)
        {
            _proxy.GetTaskInfoExtCompleted -= taskInfoReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region GetTemplates

        /// <summary>
        /// Requests the templates of the current project.
        /// </summary>
        protected void GetTemplates()
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int projectId = App.CurrentTask.TaskInformation.ProjectId;
                    ApplicationLogger.WriteMessageToLog("GetTemplates method. ProjectId = " + projectId + ".");
                    Assertions.ArgumentValid(projectId > 0);
                    _proxy.GetTemplatesCompleted += templatesReceived;

                    _proxy.GetTemplatesAsync(projectId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        /// <summary>
        /// A null Result counts as failure, so a resumed step always finds a template list.
        /// </summary>
        private void templatesReceived(object sender, GetTemplatesCompletedEventArgs e)
        {
            _proxy.GetTemplatesCompleted -= templatesReceived;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else if (e.Result == null)
                RaiseExecutionFailed(new InvalidOperationException("GetTemplates method result is null."));
            else
                executeNextCommand();
        }

        #endregion

        #region IsSessionExists

        /// <summary>
        /// Asks whether the given session exists. The answer is left in LastCommandResult for the
        /// sequence to read; a negative answer is not treated as failure.
        /// </summary>
        protected void IsSessionExists(int sessionId)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    ApplicationLogger.WriteMessageToLog("IsSessionExists method. SessionId = " + sessionId + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    _proxy.IsSessionExistsCompleted += isSessionExistsCompleted;

                    _proxy.IsSessionExistsAsync(sessionId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void isSessionExistsCompleted(object sender, IsSessionExistsCompletedEventArgs e)
        {
            _proxy.IsSessionExistsCompleted -= isSessionExistsCompleted;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region OpenSessionEx

        /// <summary>
        /// Opens a session for the given role and station codes, for example DataVerificatorRole
        /// (2) with DataVerificationStationType (13). No session or project id is read or checked,
        /// and the codes are sent unchecked.
        /// </summary>
        protected void OpenSessionEx(int roleType, int stationType)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    ApplicationLogger.WriteMessageToLog("OpenSession method. RoleType = " + roleType + ". StationType = " + stationType + ".");
                    _proxy.OpenSessionExCompleted += sessionOpened;

                    _proxy.OpenSessionExAsync(roleType, stationType);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        /// <summary>
        /// The reply is only stored in LastCommandResult. Nothing in this class copies the new
        /// session into TaskInformation, which the later calls read.
        /// </summary>
        private void sessionOpened(object sender, OpenSessionExCompletedEventArgs e)
        {
            _proxy.OpenSessionExCompleted -= sessionOpened;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region SetSettingValue

        /// <summary>
        /// Performs no argument checks; name and value are written to the log as given.
        /// </summary>
        protected void SetSettingValue(int userId, int projectId, int batchTypeId, string name, string value)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    ApplicationLogger.WriteMessageToLog("SetSettingValue method. Name = " + name + ". Value = " + value + ".");
                    _proxy.SetSettingValueCompleted += valueSetted;

                    _proxy.SetSettingValueAsync(userId, projectId, batchTypeId, name, value);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void valueSetted(object sender, AsyncCompletedEventArgs e)
        {
            _proxy.SetSettingValueCompleted -= valueSetted;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region OpenTask

        /// <summary>
        /// Opens the current task in the current session, with both ids checked to be positive.
        /// </summary>
        protected void OpenTask()
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    int taskId = App.CurrentTask.TaskInformation.TaskId;
                    ApplicationLogger.WriteMessageToLog("OpenTask method. SessionId = " + sessionId + ". TaskId = " + taskId + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    Assertions.ArgumentValid(taskId > 0);
                    _proxy.OpenTaskCompleted += taskOpened;

                    _proxy.OpenTaskAsync(sessionId, taskId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void taskOpened(object sender, OpenTaskCompletedEventArgs e)
        {
            _proxy.OpenTaskCompleted -= taskOpened;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region SendTaskToException

        /// <summary>
        /// The comment is sent and logged unchanged, and the last service argument is always true.
        /// </summary>
        protected void SendTaskToException(string comment)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    int taskId = App.CurrentTask.TaskInformation.TaskId;
                    ApplicationLogger.WriteMessageToLog("SendTaskToException method. SessionId = " + sessionId + ". TaskId = " + taskId + ". Comment = " + comment + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    Assertions.ArgumentValid(taskId > 0);
                    _proxy.SendTaskToExceptionCompleted += taskSentToException;

                    _proxy.SendTaskToExceptionAsync(sessionId, taskId, comment, true);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void taskSentToException(object sender, AsyncCompletedEventArgs e)
        {
            _proxy.SendTaskToExceptionCompleted -= taskSentToException;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region UpdateBatch

        /// <summary>
        /// The log line writes "null" for a missing batch, so the attempt is recorded before the
        /// null check rejects it.
        /// </summary>
        protected void UpdateBatch(Batch batch)
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    ApplicationLogger.WriteMessageToLog("UpdateBatch method. SessionId = " + sessionId + ". BatchId = " + (batch != null ? batch.Id.ToString() : "null") + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    Assertions.ArgumentNotNull(batch != null);
                    _proxy.UpdateBatchCompleted += batchUpdated;

                    _proxy.UpdateBatchAsync(sessionId, batch);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        private void batchUpdated(object sender, AsyncCompletedEventArgs e)
        {
            _proxy.UpdateBatchCompleted -= batchUpdated;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else
                executeNextCommand();
        }

        #endregion

        #region UpdateTicket

        protected void UpdateTicket()
        {
            using (var scope = new OperationContextScope(_proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    int sessionId = App.CurrentTask.TaskInformation.SessionId;
                    int ticketId = App.CurrentTask.TaskInformation.TicketId;
                    ApplicationLogger.WriteMessageToLog("UpdateTicket method. SessionId = " + sessionId + ". TicketId = " + ticketId + ".");
                    Assertions.ArgumentValid(sessionId > 0);
                    Assertions.ArgumentValid(ticketId > 0);
                    _proxy.UpdateTicketCompleted += ticketUpdated;

                    _proxy.UpdateTicketAsync(sessionId, ticketId);
                }
                catch (Exception error)
                {
                    RaiseExecutionFailed(error);
                }
            }
        }

        /// <summary>
        /// Three conditions must hold before the sequence continues: no error, a true Result and a
        /// non-null ticketInfo. The first condition that fails is the one reported.
        /// </summary>
        private void ticketUpdated(object sender, UpdateTicketCompletedEventArgs e)
        {
            _proxy.UpdateTicketCompleted -= ticketUpdated;
            _lastCommandResult = e;
            if (e.Error != null)
                RaiseExecutionFailed(e.Error);
            else if (!e.Result)
                RaiseExecutionFailed(new InvalidOperationException("UpdateTicket method result is false."));
            else if (e.ticketInfo == null)
                RaiseExecutionFailed(new InvalidOperationException("Ticket information is null."));
            else
                executeNextCommand();
        }

        #endregion

        #endregion

        #endregion

        #endregion

        #endregion
    }
}
