/*
 * Wraps the asynchronous SOAP client for the application server so that derived classes can run a
 * chain of server calls written as one iterator method. A derived class hands an IEnumerator<int>
 * to ExecuteCommandSequence, which runs the iterator up to its first yield. At each step the
 * iterator starts one protected command and then yields. When that command's completion handler
 * fires, it unsubscribes itself, stores its event args in lastCommandResult, and then either
 * reports the error through ExecutionFailed or advances the iterator to its next step. Every
 * command first opens an OperationContextScope on the proxy's channel and attaches credentials
 * taken from shared application state, such as a ticket cookie or a Basic authorization header.
 */
using System;
using System.Text;
using System.Net;
using System.Collections.Generic;
using System.ComponentModel;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    /// <summary>
    /// Holds one proxy and at most one running command sequence, so a single instance drives one
    /// chain of calls at a time. The yielded int values are never read; only the moment each step
    /// yields matters. Each step must start exactly one command before it yields. If a step starts
    /// none, nothing calls MoveNext again and the sequence stalls. If a step starts two, both
    /// completion handlers advance the iterator.
    /// </summary>
    public abstract class AsyncApplicationServerBase
    {
        /// <summary>
        /// Stage type codes that derived classes pass as the stageType argument of
        /// GetAvailableTasksExt, GetTaskEx and CloseTaskEx. They are sent to the server unchanged.
        /// </summary>
        public const int ImportStageType = 100;
        public const int RescanningStageType = 150;
        public const int RecognitionStageType = 200;
        public const int ScriptStageType = 260;
        public const int DataVerificationStageType = 400;
        public const int VerificationPreProcessingStageType = 490;
        public const int VerificationStageType = 500;
        public const int VerificationPostProcessingStageType = 510;
        public const int ExportPreProcessingStageType = 780;
        public const int ExportStageType = 800;
        public const int ProcessedStageType = 900;
        public const int ExceptionsStageType = 1000;
        /// <summary>
        /// Station and ticket type codes, meant for OpenSessionEx and GetNewTicket. Both constants
        /// hold 12.
        /// </summary>
        public const int VerificationStationType = 12;
        public const int VerificationTicketType = 12;
        /// <summary>
        /// Role codes, meant for the roleType argument of OpenSessionEx.
        /// </summary>
        public const int DataVerificatorRole = 2;
        public const int VerificatorRole = 3;
        public const int SeniorVerificatorRole = 6;
        public const int FrontOfficeOperatorRole = 13;

        /// <summary>
        /// Raised by RaiseExecutionFailed after the error has been logged. It is the only way a
        /// failed step is reported, because a failure never resumes the sequence.
        /// </summary>
        protected event EventHandler<Verification.RequestCompletedEventArgs> ExecutionFailed;

        /// <summary>
        /// The iterator that executeNextCommand advances. It is set once in ExecuteCommandSequence;
        /// while it is null, completions advance nothing.
        /// </summary>
        private IEnumerator<int> currentCommandSequence;
        /// <summary>
        /// A single SOAP client shared by every command. Each Completed handler is attached just
        /// before its call and removed when it fires, so handlers do not pile up on the shared
        /// events.
        /// </summary>
        private WelleLiaWebServiceSoapClient proxy;

        /// <summary>
        /// Builds the proxy when the instance is created, so the endpoint configuration is chosen
        /// from the server URI that is current at that moment.
        /// </summary>
        protected AsyncApplicationServerBase()
        {
            // The scheme of ApplicationServerUri decides which named endpoint configuration
            // supplies the binding: "WelleLiaHttpsEndpoint" for https and "WelleLiaHttpEndpoint"
            // for anything else.
            if (Verification.App.GeneralInformation.ApplicationServerUri.Scheme == Uri.UriSchemeHttps)
            {
                proxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpsEndpoint");
            }
            else
            {
                proxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpEndpoint");
            }
            // The address from the configuration is replaced by WebServiceUri. Only the binding
            // from the named configuration is kept.
            proxy.Endpoint.Address = new EndpointAddress(Verification.App.GeneralInformation.WebServiceUri);            
        }

        /// <summary>
        /// Starts a sequence. The command the iterator issues before its first yield runs
        /// synchronously here, on the caller's thread. For example, an iterator that calls GetBatch
        /// and then yields resumes only once batchPropertiesReceived has fired without error. At
        /// that point it can cast LastCommandResult to GetBatchCompletedEventArgs.
        /// </summary>
        protected void ExecuteCommandSequence(IEnumerator<int> commandSequence)
        {
            // Both checks run before any state changes: a null sequence or an already held
            // sequence is rejected without starting anything.
            Verification.Assertions.ArgumentNotNull(commandSequence != null);
            Verification.Assertions.OperationValid(currentCommandSequence == null);            
            
            // Stored before the first MoveNext, because the first command's completion handler
            // reaches this field through executeNextCommand.
            currentCommandSequence = commandSequence;
            executeNextCommand();
        }

        /// <summary>
        /// Common failure path for synchronous exceptions, server-side errors and rejected results.
        /// It does not clear currentCommandSequence or advance it, so the sequence simply stops at
        /// the failed step.
        /// </summary>
        protected void RaiseExecutionFailed(Exception error)
        {
            Verification.Assertions.ArgumentNotNull(error != null);

            // Logged before the event is raised, so the error is recorded even when no handler is
            // attached.
            Verification.ApplicationLogger.WriteExceptionToLog(error);

            // With no subscribers the failure is only logged, and the sequence stays stopped
            // without any notice.
            if (ExecutionFailed != null)
            {
                ExecutionFailed(this, new Verification.RequestCompletedEventArgs(error));
            }
        }

        /// <summary>
        /// Resumes the iterator once. The return value of MoveNext is ignored: when it returns
        /// false, the sequence has finished and nothing further happens.
        /// </summary>
        private void executeNextCommand()
        {
            try
            {                
                if (currentCommandSequence != null)
                {
                    // Runs the derived code up to its next yield, including the synchronous start
                    // of the next command.
                    currentCommandSequence.MoveNext();
                }
            }
            catch (Exception e)
            {
                // Catches exceptions thrown by the iterator body itself, for example a failed cast
                // of LastCommandResult. The commands catch their own exceptions, so those do not
                // reach this block.
                RaiseExecutionFailed(e);                
            }
        }

        /// <summary>
        /// Attaches authentication to the call about to be made. It must run inside the caller's
        /// OperationContextScope, because the header branch writes to OperationContext.Current. A
        /// ticket cookie takes priority over a password; with neither, no credentials are added.
        /// </summary>
        private void setCredentials()
        {            
            // The ticket cookie is read only when UseClientHttp is set. Otherwise the ticket is
            // empty, and the password branch is the only option left.
            string ticket = Verification.App.GeneralInformation.UseClientHttp ? 
                Verification.App.GetCookieValue(Verification.App.TicketCookieName, string.Empty) : 
                string.Empty;
            
            if (!string.IsNullOrEmpty(ticket))
            {
                // A new container replaces any earlier one on each call, so it holds only the
                // current ticket cookie.
                proxy.CookieContainer = new CookieContainer();
                proxy.CookieContainer.SetCookies(
                    new Uri(Verification.App.GeneralInformation.WebServiceUri.Scheme + System.Uri.SchemeDelimiter + 
                        Verification.App.GeneralInformation.WebServiceUri.Host),
                    Verification.App.TicketCookieName + "=" + ticket);
            }
            else
            {
                // An empty password skips the header entirely, so the request goes out without an
                // Authorization header.
                if (Verification.App.GeneralInformation.UserPassword.Length > 0)
                {
                    // The credential text is domain-and-login, then the separator from
                    // NonLocalizedStrings, then the password, encoded as UTF-8 before Base64.
                    byte[] userDomainAndLoginInBytes = UTF8Encoding.UTF8.GetBytes(Verification.App.GeneralInformation.UserDomainAndLogin +
                                                                                    
                                                                                Verification.Resources.NonLocalizedStrings.SoapLoginPasswordSeparator +
                                                                                    
                                                                                Verification.App.GeneralInformation.UserPassword);
                    // Base64 of those UTF-8 bytes is the value placed after the scheme prefix in
                    // the Authorization header.
                    string userDomainAndLoginInBase64 = Convert.ToBase64String(userDomainAndLoginInBytes);

                    // The property is added to the outgoing message properties of the current
                    // scope's context. Because of that, the header reaches only the request
                    // started within that scope.
                    HttpRequestMessageProperty httpRequestMessageProperty = new HttpRequestMessageProperty();
                    OperationContext.Current.OutgoingMessageProperties.Add(HttpRequestMessageProperty.Name,
                        httpRequestMessageProperty);

                    // The header value is NonLocalizedStrings.SoapBasicCredentials followed by the
                    // Base64 credentials.
                    httpRequestMessageProperty.Headers[HttpRequestHeader.Authorization] =
                        NonLocalizedStrings.SoapBasicCredentials + userDomainAndLoginInBase64;
                }
            }
        }

        /// <summary>
        /// Every command method follows this shape. It opens a scope on the proxy channel, sets
        /// credentials, logs, checks its inputs, attaches its completion handler and starts the
        /// async call. Any exception in these steps goes to RaiseExecutionFailed instead of the
        /// caller. This one cancels the task from GeneralInformation.TaskId within session
        /// SessionId.
        /// </summary>
        protected void CancelTask()
        {
            // The scope makes the proxy channel's context current, so that setCredentials can add
            // the header to this request. Disposing the scope after the call has started restores
            // the previous context.
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("CancelTask method. SessionId = " + 
                        Verification.App.GeneralInformation.SessionId + ". TaskId = " + 
                        Verification.App.GeneralInformation.TaskId + ".");
            
                    // Checked after logging, so the log shows the ids even when they are rejected.
                    // A zero or negative id fails here before any handler is attached or request
                    // sent.
                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.TaskId > 0);

                    // Attached before the call starts, so the completion cannot be missed.
                    proxy.CancelTaskCompleted += new EventHandler<AsyncCompletedEventArgs>(taskCanceled);
                    proxy.CancelTaskAsync(Verification.App.GeneralInformation.SessionId,
                        Verification.App.GeneralInformation.TaskId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Every completion handler follows this pattern. It removes itself first, because the
        /// resumed iterator may start the same call again, and a handler still attached would then
        /// fire twice for that one completion. Next it stores the args, and then either fails or
        /// resumes.
        /// </summary>
        private void taskCanceled(object sender, AsyncCompletedEventArgs e)
        {
            proxy.CancelTaskCompleted -= taskCanceled;
            // Stored before the error check, so LastCommandResult holds the args of a failed call
            // as well.
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                // Resuming from inside the completion handler means the next step runs on the
                // thread that delivers the proxy's completion.
                executeNextCommand();
            }
        }

        /// <summary>
        /// Closes the given session. AppClosing is set first, so it stays true even if the id check
        /// or the call fails.
        /// </summary>
        protected void CloseSession(int sessionId)
        {            
            Verification.App.AppClosing = true;
            
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("CloseSession method. SessionId = " + 
                        sessionId + ".");
            
                    // A session id of zero or less is rejected here, after AppClosing has already
                    // been set.
                    Verification.Assertions.ArgumentValid(sessionId > 0);

                    proxy.CloseSessionCompleted += new EventHandler<AsyncCompletedEventArgs>(sessionClosed);
                    proxy.CloseSessionAsync(sessionId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Uses the current session from GeneralInformation.
        /// </summary>
        protected void CloseSession()
        {
            CloseSession(Verification.App.GeneralInformation.SessionId);
        }

        /// <summary>
        /// Same completion pattern as taskCanceled. A successful close resumes the sequence, so
        /// steps after CloseSession still run.
        /// </summary>
        private void sessionClosed(object sender, AsyncCompletedEventArgs e)
        {
            proxy.CloseSessionCompleted -= sessionClosed;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Closes the current task and passes sendToStageType, for example ExportStageType (800),
        /// straight to CloseTaskExAsync. The stage value itself is not checked; only SessionId and
        /// TaskId must be positive.
        /// </summary>
        protected void CloseTaskEx(int sendToStageType)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("CloseTaskEx method. SessionId = " + 
                        Verification.App.GeneralInformation.SessionId + ". TaskId = " + 
                        Verification.App.GeneralInformation.TaskId + ". StageType = " + sendToStageType + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.TaskId > 0);

                    proxy.CloseTaskExCompleted += new EventHandler<AsyncCompletedEventArgs>(taskClosed);
                    proxy.CloseTaskExAsync(Verification.App.GeneralInformation.SessionId,
                        Verification.App.GeneralInformation.TaskId, sendToStageType);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern. The server call returns no result, so only Error decides between failing
        /// and resuming.
        /// </summary>
        private void taskClosed(object sender, AsyncCompletedEventArgs e)
        {
            proxy.CloseTaskExCompleted -= taskClosed;
            lastCommandResult = e;          

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Creates a task for the listed documents. Unlike most commands, no argument is asserted,
        /// so invalid ids go to the server as they are.
        /// </summary>
        protected void CreateTask(int sessionId, int externalStageId, Verification.TaskPriority priority, string comment, int userId, int[] documentIds)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("CreateTask method.");

                    // The int array is copied into the proxy's docIds collection. A null
                    // documentIds throws during the foreach inside the try and is reported through
                    // ExecutionFailed; an empty array sends an empty collection.
                    docIds documentIdCollection = new docIds();
                    foreach (int documentId in documentIds)
                    {
                        documentIdCollection.Add(documentId);
                    }                    

                    proxy.CreateTaskCompleted += new EventHandler<CreateTaskCompletedEventArgs>(taskCreated);

                    // The priority enum value is shifted down by 2 before sending: an enum value
                    // of 3 is sent as 1, and a value of 2 as 0. The last argument is always false.
                    proxy.CreateTaskAsync(sessionId, externalStageId, (int)priority - 2,
                        comment, userId, documentIdCollection, false);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// On success the new task's data is in
        /// ((CreateTaskCompletedEventArgs)LastCommandResult).Result. No null check is made on it
        /// here.
        /// </summary>
        private void taskCreated(object sender, CreateTaskCompletedEventArgs e)
        {
            proxy.CreateTaskCompleted -= taskCreated;
            lastCommandResult = e;           
            
            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Deletes the batch identified by GeneralInformation.BatchId in the current session. Both
        /// ids must be positive.
        /// </summary>
        protected void DeleteBatch()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("DeleteBatch method. SessionId = " + 
                        Verification.App.GeneralInformation.SessionId + ". BatchId = " + 
                        Verification.App.GeneralInformation.BatchId + ".");
            
                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.BatchId > 0);

                    proxy.DeleteBatchCompleted += new EventHandler<DeleteBatchCompletedEventArgs>(batchDeleted);                    
                    proxy.DeleteBatchAsync(Verification.App.GeneralInformation.SessionId,
                        Verification.App.GeneralInformation.BatchId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Besides a transport or server error, a false result is also treated as failure.
        /// </summary>
        private void batchDeleted(object sender, DeleteBatchCompletedEventArgs e)
        {
            proxy.DeleteBatchCompleted -= batchDeleted;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else if (!e.Result)
            {
                // The server returned false without raising an error; this is turned into an
                // InvalidOperationException, so ExecutionFailed is the only signal the iterator
                // sees.
                RaiseExecutionFailed(new InvalidOperationException("DeleteBatch method result is false."));
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Lists attachment names for an object. The current BatchId and ProjectId are sent along
        /// with the object id, and none of them are asserted.
        /// </summary>
        protected void GetAttachmentNames(Verification.AttachmentType type, int objectId)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetAttachmentNames method.");
                    
                    proxy.GetAttachmentNamesCompleted += new EventHandler<GetAttachmentNamesCompletedEventArgs>(attachmentNamesReceived);
                    // The AttachmentType enum is sent as its int value.
                    proxy.GetAttachmentNamesAsync((int)type, objectId, Verification.App.GeneralInformation.BatchId,
                        Verification.App.GeneralInformation.ProjectId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// The names are in the Result of the stored args. An empty or null list is not treated as
        /// an error.
        /// </summary>
        private void attachmentNamesReceived(object sender, GetAttachmentNamesCompletedEventArgs e)
        {
            proxy.GetAttachmentNamesCompleted -= attachmentNamesReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Lists tasks for a stage. Session, project and stage type must all be positive; a stage
        /// type of 0 is rejected before any handler is attached.
        /// </summary>
        protected void GetAvailableTasksExt(int stageType, bool onlyPrivateBatches)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetAvailableTasksExt method. SessionId = " + 
                        Verification.App.GeneralInformation.SessionId + ". ProjectId = " + 
                        Verification.App.GeneralInformation.ProjectId + ". StageType = " + stageType + 
                        ". OnlyPrivateBatches = " + onlyPrivateBatches + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.ProjectId > 0);
                    Verification.Assertions.ArgumentValid(stageType > 0);

                    proxy.GetAvailableTasksExtCompleted += new EventHandler<GetAvailableTasksExtCompletedEventArgs>(tasksReceived);                    
                    proxy.GetAvailableTasksExtAsync(Verification.App.GeneralInformation.SessionId,
                        Verification.App.GeneralInformation.ProjectId, stageType, onlyPrivateBatches);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern. The task list is read by the iterator from LastCommandResult, without a
        /// null check here.
        /// </summary>
        private void tasksReceived(object sender, GetAvailableTasksExtCompletedEventArgs e)
        {
            proxy.GetAvailableTasksExtCompleted -= tasksReceived;
            lastCommandResult = e;
            
            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Lists users for a project, batch type and stage. All three ids are passed through
        /// without assertions.
        /// </summary>
        protected void GetAvailableUsers(int projectId, int batchTypeId, int externalStageId)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetAvailableUsers method. ProjectId = " +
                        projectId + ". BatchTypeId = " + batchTypeId + ". ExternalStageId = " + 
                        externalStageId + ".");

                    proxy.GetAvailableUsersCompleted += new EventHandler<GetAvailableUsersCompletedEventArgs>(availableUsersReceived);
                    proxy.GetAvailableUsersAsync(projectId, batchTypeId, externalStageId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void availableUsersReceived(object sender, GetAvailableUsersCompletedEventArgs e)
        {
            proxy.GetAvailableUsersCompleted -= availableUsersReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Reads one batch by id. Unlike most commands, the id comes from the argument and not from
        /// GeneralInformation.
        /// </summary>
        protected void GetBatch(int batchId)
        {           
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetBatch method. BatchId = " +
                        batchId + ".");

                    // A batchId of zero or less is rejected here and reported through
                    // ExecutionFailed.
                    Verification.Assertions.ArgumentValid(batchId > 0);

                    proxy.GetBatchCompleted += new EventHandler<GetBatchCompletedEventArgs>(batchPropertiesReceived);
                    proxy.GetBatchAsync(batchId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// A null Result counts as failure, so a resumed iterator can read Result from
        /// LastCommandResult without its own null check.
        /// </summary>
        private void batchPropertiesReceived(object sender, GetBatchCompletedEventArgs e)
        {
            proxy.GetBatchCompleted -= batchPropertiesReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else if (e.Result == null)
            {
                // Turns an empty server answer into an exception, so the sequence stops at this
                // step.
                RaiseExecutionFailed(new InvalidOperationException("GetBatch method result is null."));
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Reads the batch types of the current project.
        /// </summary>
        protected void GetBatchTypes()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetBatchTypes method. ProjectId = " +
                        Verification.App.GeneralInformation.ProjectId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.ProjectId > 0);

                    proxy.GetBatchTypesCompleted += new EventHandler<GetBatchTypesCompletedEventArgs>(batchTypesReceived);
                    proxy.GetBatchTypesAsync(Verification.App.GeneralInformation.ProjectId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; a null Result is passed through to the iterator.
        /// </summary>
        private void batchTypesReceived(object sender, GetBatchTypesCompletedEventArgs e)
        {
            proxy.GetBatchTypesCompleted -= batchTypesReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Reads templates for a batch type in the current project.
        /// </summary>
        protected void GetBatchTypeTemplates(int batchTypeId)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetBatchTypeTemplates method. ProjectId = " +
                        Verification.App.GeneralInformation.ProjectId + ". BatchTypeId = " + batchTypeId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.ProjectId > 0);
                    // Zero is accepted for batchTypeId, unlike the other id checks in this class,
                    // which require values above zero.
                    Verification.Assertions.ArgumentValid(batchTypeId >= 0);

                    proxy.GetBatchTypeTemplatesCompleted += new EventHandler<GetBatchTypeTemplatesCompletedEventArgs>(batchTypeTemplatesReceived);
                    proxy.GetBatchTypeTemplatesAsync(Verification.App.GeneralInformation.ProjectId, batchTypeId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void batchTypeTemplatesReceived(object sender, GetBatchTypeTemplatesCompletedEventArgs e)
        {
            proxy.GetBatchTypeTemplatesCompleted -= batchTypeTemplatesReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Reads full batch details for GeneralInformation.BatchId.
        /// </summary>
        protected void GetDetailedBatch()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetDetailedBatch method. BatchId = " +
                        Verification.App.GeneralInformation.BatchId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.BatchId > 0);
            
                    proxy.GetDetailedBatchCompleted += new EventHandler<GetDetailedBatchCompletedEventArgs>(batchInformationReceived);
                    proxy.GetDetailedBatchAsync(Verification.App.GeneralInformation.BatchId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Besides failing on a null Result, this handler also normalizes the batch's registration
        /// properties before resuming.
        /// </summary>
        private void batchInformationReceived(object sender, GetDetailedBatchCompletedEventArgs e)
        {
            proxy.GetDetailedBatchCompleted -= batchInformationReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else if (e.Result == null)
            {
                RaiseExecutionFailed(new InvalidOperationException("GetDetailedBatch method result is null."));
            }
            else
            {
                // Properties may be null, in which case they are left as they are. Each property
                // present gets null Name or Value replaced by an empty string. A property with
                // Name null and Value "x" ends up with Name "" and Value "x", so later code can
                // use the strings without null checks.
                if (e.Result.Properties != null)
                {                    
                    foreach (RegistrationProperty property in e.Result.Properties)
                    {
                        property.Name = property.Name ?? string.Empty;
                        property.Value = property.Value ?? string.Empty;
                    }
                }
                executeNextCommand();
            }
        }

        /// <summary>
        /// Second variant of the batch detail call, for the same BatchId.
        /// </summary>
        protected void GetDetailedBatch2()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetDetailedBatch2 method. BatchId = " +
                        Verification.App.GeneralInformation.BatchId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.BatchId > 0);

                    proxy.GetDetailedBatch2Completed += new EventHandler<GetDetailedBatch2CompletedEventArgs>(batchInformationReceived2);
                    proxy.GetDetailedBatch2Async(Verification.App.GeneralInformation.BatchId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Fails on error or on a null Result. Unlike batchInformationReceived, it does not
        /// normalize properties.
        /// </summary>
        private void batchInformationReceived2(object sender, GetDetailedBatch2CompletedEventArgs e)
        {
            proxy.GetDetailedBatch2Completed -= batchInformationReceived2;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else if (e.Result == null)
            {
                RaiseExecutionFailed(new InvalidOperationException("GetDetailedBatch2 method result is null."));
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Reads one document. The document id comes from the argument and the batch id from
        /// GeneralInformation.
        /// </summary>
        protected void GetDocument2(int documentId)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetDocument2 method. DocumentId = " +
                        documentId + ".");

                    Verification.Assertions.ArgumentValid(documentId > 0);

                    proxy.GetDocument2Completed += new EventHandler<GetDocument2CompletedEventArgs>(documentInformationReceived);
                    // BatchId is not asserted here, so whatever the current value is goes to the
                    // server.
                    proxy.GetDocument2Async(Verification.App.GeneralInformation.BatchId, documentId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// A null Result is converted into failure, so a resumed step always sees a document.
        /// </summary>
        private void documentInformationReceived(object sender, GetDocument2CompletedEventArgs e)
        {
            proxy.GetDocument2Completed -= documentInformationReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else if (e.Result == null)
            {
                RaiseExecutionFailed(new InvalidOperationException("GetDocument2 method result is null."));
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Reads task info for an explicit id. It shares GetTaskInfoExtAsync and its Completed
        /// event with GetTaskInfoEx, but uses a different handler.
        /// </summary>
        protected void GetTaskInfo(int taskId)
        {            
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetTaskInfo method. TaskId = " +
                        taskId + ".");

                    Verification.Assertions.ArgumentValid(taskId > 0);

                    // The event is the same one that GetTaskInfoEx subscribes to. If both are
                    // pending at once, each completion reaches both handlers.
                    proxy.GetTaskInfoExtCompleted += new EventHandler<GetTaskInfoExtCompletedEventArgs>(taskInformationReceived);
                    proxy.GetTaskInfoExtAsync(taskId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Treats a null Result as failure. The GetTaskInfoEx path through taskInfoReceived does
        /// not.
        /// </summary>
        private void taskInformationReceived(object sender, GetTaskInfoExtCompletedEventArgs e)
        {
            proxy.GetTaskInfoExtCompleted -= taskInformationReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else if (e.Result == null)
            {
                RaiseExecutionFailed(new InvalidOperationException("GetTaskInfo method result is null."));
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Requests a new ticket of the given type, for example VerificationTicketType (12), for
        /// the current session.
        /// </summary>
        protected void GetNewTicket(int ticketType)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetNewTicket method. SessionId = " +
                        Verification.App.GeneralInformation.SessionId + ". TicketType = " + ticketType + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);                    

                    proxy.GetNewTicketCompleted += new EventHandler<GetNewTicketCompletedEventArgs>(ticketReceived);

                    
                    proxy.GetNewTicketAsync(Verification.App.GeneralInformation.SessionId, ticketType);
                }
                catch (Exception e)
                {
                    // Synchronous failures are wrapped in an InvalidOperationException with the
                    // CannotGetTicket resource text. The original exception is kept as the inner
                    // exception.
                    RaiseExecutionFailed(new InvalidOperationException(StrRes.CannotGetTicket, e));
                }
            }
        }

        /// <summary>
        /// Same pattern. Errors are wrapped the same way as the synchronous failures, so
        /// subscribers see one message for both cases.
        /// </summary>
        private void ticketReceived(object sender, GetNewTicketCompletedEventArgs e)
        {
            proxy.GetNewTicketCompleted -= ticketReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                // The server error becomes the inner exception of the wrapper.
                RaiseExecutionFailed(new InvalidOperationException(StrRes.CannotGetTicket, e.Error));
            }
            else
            {                
                executeNextCommand();
            }
        }

        /// <summary>
        /// Reads the processing stages of the current project.
        /// </summary>
        protected void GetProcessingStagesExt()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetProcessingStagesExt method. ProjectId = " +
                        Verification.App.GeneralInformation.ProjectId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.ProjectId > 0);

                    proxy.GetProcessingStagesExtCompleted += new EventHandler<GetProcessingStagesExtCompletedEventArgs>(processingStagesReceived);                    
                    // Only the project id varies; the other three arguments are always -1, -1 and
                    // an empty string.
                    proxy.GetProcessingStagesExtAsync(Verification.App.GeneralInformation.ProjectId, -1, -1, string.Empty);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void processingStagesReceived(object sender, GetProcessingStagesExtCompletedEventArgs e)
        {
            proxy.GetProcessingStagesExtCompleted -= processingStagesReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Lists documents of the task in GeneralInformation.TaskId.
        /// </summary>
        protected void GetTaskDocuments()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetTaskDocuments method. TaskId = " +
                        Verification.App.GeneralInformation.TaskId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.TaskId > 0);
                    
                    proxy.GetTaskDocumentsCompleted += new EventHandler<GetTaskDocumentsCompletedEventArgs>(documentsReceived);
                    proxy.GetTaskDocumentsAsync(Verification.App.GeneralInformation.TaskId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; a null or empty document list is passed on to the iterator.
        /// </summary>
        private void documentsReceived(object sender, GetTaskDocumentsCompletedEventArgs e)
        {
            proxy.GetTaskDocumentsCompleted -= documentsReceived;            
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Asks for a task at a stage type for the current session and project. The stage type is
        /// not asserted, unlike in GetAvailableTasksExt.
        /// </summary>
        protected void GetTaskEx(int stageType, bool needPersonalTask)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetTaskEx method. SessionId = " + 
                        Verification.App.GeneralInformation.SessionId + ". ProjectId = " + 
                        Verification.App.GeneralInformation.ProjectId + ". StageType = " + stageType + 
                        ". NeedPersonalTask = " + needPersonalTask + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.ProjectId > 0);

                    proxy.GetTaskExtCompleted += new EventHandler<GetTaskExtCompletedEventArgs>(taskReceived);                    
                    // The fourth argument is always true; needPersonalTask is passed as the fifth.
                    proxy.GetTaskExtAsync(Verification.App.GeneralInformation.SessionId,
                        Verification.App.GeneralInformation.ProjectId, stageType, true, needPersonalTask);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// A null Result is not treated as failure here, so the resumed step has to handle an empty
        /// answer.
        /// </summary>
        private void taskReceived(object sender, GetTaskExtCompletedEventArgs e)
        {
            proxy.GetTaskExtCompleted -= taskReceived;
            lastCommandResult = e;
            
            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Reads one user. The userId must be positive.
        /// </summary>
        protected void GetUser(int userId)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetUser method. UserId = " + userId + ".");

                    Verification.Assertions.ArgumentValid(userId > 0);

                    proxy.GetUserCompleted += new EventHandler<GetUserCompletedEventArgs>(userPropertiesReceived);
                    proxy.GetUserAsync(userId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void userPropertiesReceived(object sender, GetUserCompletedEventArgs e)
        {
            proxy.GetUserCompleted -= userPropertiesReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Lists all users. It takes no arguments and makes no assertions.
        /// </summary>
        protected void GetUsers()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetUsers method.");
                    
                    proxy.GetUsersCompleted += new EventHandler<GetUsersCompletedEventArgs>(usersReceived);
                    proxy.GetUsersAsync();
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void usersReceived(object sender, GetUsersCompletedEventArgs e)
        {
            proxy.GetUsersCompleted -= usersReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Like GetTaskEx, but selects by a list of stage ids instead of one stage type.
        /// </summary>
        protected void GetTaskByStageIdEx(int[] stageIds, bool needPersonalTask)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    // The log line reads stageIds[0], so a null or empty array throws here, before
                    // the handler is attached. The error is reported through ExecutionFailed and
                    // no request is sent. The message text still says GetTaskEx.
                    Verification.ApplicationLogger.WriteMessageToLog("GetTaskEx method. SessionId = " +
                        Verification.App.GeneralInformation.SessionId + ". ProjectId = " +
                        Verification.App.GeneralInformation.ProjectId + ". First stageId = " + stageIds[0] + ". NeedPersonalTask = " + needPersonalTask + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.ProjectId > 0);

                    proxy.GetTaskByStageIdExtCompleted += new EventHandler<GetTaskByStageIdExtCompletedEventArgs>(taskByStageIdCompleted);
                    // The int array is copied into the proxy's stageIds collection in the same
                    // order.
                    Verification.ApplicationServerApi.stageIds stageIdCollection = new Verification.ApplicationServerApi.stageIds();
                    foreach (int stageId in stageIds)
                    {
                        stageIdCollection.Add(stageId);
                    }
                    proxy.GetTaskByStageIdExtAsync(Verification.App.GeneralInformation.SessionId,
                        Verification.App.GeneralInformation.ProjectId, stageIdCollection, true, needPersonalTask);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; a null Result is passed on to the iterator.
        /// </summary>
        private void taskByStageIdCompleted(object sender, GetTaskByStageIdExtCompletedEventArgs e)
        {
            proxy.GetTaskByStageIdExtCompleted -= taskByStageIdCompleted;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Reads task info for GeneralInformation.TaskId through the same proxy call and event as
        /// GetTaskInfo.
        /// </summary>
        protected void GetTaskInfoEx()
        {            
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetTaskInfoEx method. TaskId = " +
                        Verification.App.GeneralInformation.TaskId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.TaskId > 0);

                    // Subscribes taskInfoReceived, not taskInformationReceived, so this path skips
                    // the null Result check.
                    proxy.GetTaskInfoExtCompleted += new EventHandler<GetTaskInfoExtCompletedEventArgs>(taskInfoReceived);
                    proxy.GetTaskInfoExtAsync(Verification.App.GeneralInformation.TaskId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Only Error is checked. A null Result reaches the iterator as a success.
        /// </summary>
        private void taskInfoReceived(object sender, GetTaskInfoExtCompletedEventArgs e)
        {
            proxy.GetTaskInfoExtCompleted -= taskInfoReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Reads templates of the current project.
        /// </summary>
        protected void GetTemplates()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("GetTemplates method. ProjectId = " +
                        Verification.App.GeneralInformation.ProjectId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.ProjectId > 0);

                    proxy.GetTemplatesCompleted += new EventHandler<GetTemplatesCompletedEventArgs>(templatesReceived);
                    proxy.GetTemplatesAsync(Verification.App.GeneralInformation.ProjectId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// A null Result counts as failure, as it does for GetBatch and GetDocument2.
        /// </summary>
        private void templatesReceived(object sender, GetTemplatesCompletedEventArgs e)
        {
            proxy.GetTemplatesCompleted -= templatesReceived;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else if (e.Result == null)
            {
                RaiseExecutionFailed(new InvalidOperationException("GetTemplates method result is null."));
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Asks whether a session id still exists. The answer is a Result in the stored args, not a
        /// failure.
        /// </summary>
        protected void IsSessionExists(int sessionId)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("IsSessionExists method. SessionId = " + sessionId + ".");

                    Verification.Assertions.ArgumentValid(sessionId > 0);

                    proxy.IsSessionExistsCompleted += new EventHandler<IsSessionExistsCompletedEventArgs>(isSessionExistsCompleted);
                    proxy.IsSessionExistsAsync(sessionId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// A false answer from the server still resumes the sequence; only a transport or server
        /// error stops it.
        /// </summary>
        private void isSessionExistsCompleted(object sender, IsSessionExistsCompletedEventArgs e)
        {
            proxy.IsSessionExistsCompleted -= isSessionExistsCompleted;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Downloads one named attachment. Session, batch and project come from GeneralInformation
        /// and are sent without assertions.
        /// </summary>
        protected void LoadAttachment(Verification.AttachmentType type, int objectId, string name)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("LoadAttachment method.");
                 
                    proxy.LoadAttachmentCompleted += new EventHandler<LoadAttachmentCompletedEventArgs>(attachmentLoaded);                    
                    // The AttachmentType is sent as its int value, followed by objectId, BatchId,
                    // ProjectId and the name.
                    proxy.LoadAttachmentAsync(Verification.App.GeneralInformation.SessionId, (int)type, objectId,
                        Verification.App.GeneralInformation.BatchId, Verification.App.GeneralInformation.ProjectId, name);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern. The attachment content is read from LastCommandResult and is not checked
        /// here.
        /// </summary>
        private void attachmentLoaded(object sender, LoadAttachmentCompletedEventArgs e)
        {
            proxy.LoadAttachmentCompleted -= attachmentLoaded;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Opens a session with a role and station type, such as VerificatorRole (3) and
        /// VerificationStationType (12). It has no id to check, so it needs no existing session.
        /// </summary>
        protected void OpenSessionEx(int roleType, int stationType)
        {            
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("OpenSession method. RoleType = " + 
                        roleType + ". StationType = " + stationType + ".");

                    proxy.OpenSessionExCompleted += new EventHandler<OpenSessionExCompletedEventArgs>(sessionOpened);                    
                    proxy.OpenSessionExAsync(roleType, stationType);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; the new session's data stays in LastCommandResult for the iterator to
        /// read.
        /// </summary>
        private void sessionOpened(object sender, OpenSessionExCompletedEventArgs e)
        {
            proxy.OpenSessionExCompleted -= sessionOpened;
            lastCommandResult = e;
            
            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Stores one named setting for a user, project and batch type. None of the ids are
        /// asserted.
        /// </summary>
        protected void SetSettingValue(int userId, int projectId, int batchTypeId, string name, string value)
        {            
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    // The setting value is written to the application log as plain text.
                    Verification.ApplicationLogger.WriteMessageToLog("SetSettingValue method. Name = " +
                        name + ". Value = " + value + ".");

                    proxy.SetSettingValueCompleted += new EventHandler<AsyncCompletedEventArgs>(valueSetted);
                    proxy.SetSettingValueAsync(userId, projectId, batchTypeId, name, value);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; the call returns no result, so only Error decides.
        /// </summary>
        private void valueSetted(object sender, AsyncCompletedEventArgs e)
        {
            proxy.SetSettingValueCompleted -= valueSetted;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Opens the task in GeneralInformation.TaskId within the current session; both ids must be
        /// positive.
        /// </summary>
        protected void OpenTask()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("OpenTask method. SessionId = " +
                        Verification.App.GeneralInformation.SessionId + ". TaskId = " +
                        Verification.App.GeneralInformation.TaskId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.TaskId > 0);

                    proxy.OpenTaskCompleted += new EventHandler<OpenTaskCompletedEventArgs>(taskOpened);
                    proxy.OpenTaskAsync(Verification.App.GeneralInformation.SessionId,
                        Verification.App.GeneralInformation.TaskId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; the open result is left unchecked in LastCommandResult.
        /// </summary>
        private void taskOpened(object sender, OpenTaskCompletedEventArgs e)
        {
            proxy.OpenTaskCompleted -= taskOpened;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Postpones a task given by argument, with a comment. The session comes from
        /// GeneralInformation and must be positive.
        /// </summary>
        protected void PostponeTask(int taskId, string comment)
        {            
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("PostponeTask method. TaskId = " +
                        taskId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentValid(taskId > 0);

                    proxy.PostponeTaskCompleted += new EventHandler<AsyncCompletedEventArgs>(taskPostponed);
                    proxy.PostponeTaskAsync(Verification.App.GeneralInformation.SessionId, taskId, comment);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Postpones with an empty comment instead of null.
        /// </summary>
        protected void PostponeTask(int taskId)
        {            
            PostponeTask(taskId, string.Empty);
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void taskPostponed(object sender, AsyncCompletedEventArgs e)
        {
            proxy.PostponeTaskCompleted -= taskPostponed;
            lastCommandResult = e;
            
            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Removes a named attachment, with the same argument layout as LoadAttachment and no
        /// assertions.
        /// </summary>
        protected void RemoveAttachment(Verification.AttachmentType type, int objectId,
            string name)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("RemoveAttachment method.");            

                    proxy.RemoveAttachmentCompleted += new EventHandler<AsyncCompletedEventArgs>(attachmentRemoved);                    
                    proxy.RemoveAttachmentAsync(Verification.App.GeneralInformation.SessionId,
                        (int)type, objectId, Verification.App.GeneralInformation.BatchId,
                        Verification.App.GeneralInformation.ProjectId, name);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void attachmentRemoved(object sender, AsyncCompletedEventArgs e)
        {
            proxy.RemoveAttachmentCompleted -= attachmentRemoved;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Uploads an attachment. The name and bytes are packed into the proxy's File type and sent
        /// as one argument.
        /// </summary>
        protected void SaveAttachment(Verification.AttachmentType type, int objectId,
            string name, byte[] bytes)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("SaveAttachment method.");                    

                    // File here is the service type from the proxy namespace, not System.IO. The
                    // bytes array is assigned, not copied, so changing it before the request is
                    // serialized would alter what is sent.
                    File file = new File();
                    file.Name = name;
                    file.Bytes = bytes;                    

                    proxy.SaveAttachmentCompleted += new EventHandler<AsyncCompletedEventArgs>(attachmentSaved);
                    proxy.SaveAttachmentAsync(Verification.App.GeneralInformation.SessionId,
                        (int)type, objectId, Verification.App.GeneralInformation.BatchId,
                        Verification.App.GeneralInformation.ProjectId, file);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void attachmentSaved(object sender, AsyncCompletedEventArgs e)
        {
            proxy.SaveAttachmentCompleted -= attachmentSaved;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Sends a changed batch object for the current session.
        /// </summary>
        protected void UpdateBatch(Batch batch)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    // The log line handles a null batch, so the following ArgumentNotNull check
                    // can still log "null" before rejecting it.
                    Verification.ApplicationLogger.WriteMessageToLog("UpdateBatch method. SessionId = " +
                        Verification.App.GeneralInformation.SessionId + ". BatchId = " +
                        (batch != null ? batch.Id.ToString() : "null") + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentNotNull(batch != null);

                    proxy.UpdateBatchCompleted += new EventHandler<AsyncCompletedEventArgs>(batchUpdated);
                    proxy.UpdateBatchAsync(Verification.App.GeneralInformation.SessionId, batch);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void batchUpdated(object sender, AsyncCompletedEventArgs e)
        {
            proxy.UpdateBatchCompleted -= batchUpdated;
            lastCommandResult = e;
            
            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Sends a document's properties for the current session and batch.
        /// </summary>
        protected void SetDocumentProperties(Document2 document)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("SetDocumentProperties method. SessionId = " +
                        Verification.App.GeneralInformation.SessionId + ". BatchId = " +
                        Verification.App.GeneralInformation.BatchId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentNotNull(document != null);

                    proxy.SetDocumentPropertiesCompleted += new EventHandler<AsyncCompletedEventArgs>(documentPropertiesSet);
                    properties props = new properties();
                    // Copies the first PropertiesCount entries of document.Properties into the
                    // proxy collection. For example, a count of 2 copies indices 0 and 1 and
                    // ignores any further entries.
                    for (int i = 0; i < document.PropertiesCount; i++)
                    {
                        props.Add(document.Properties[i]);
                    }
                    proxy.SetDocumentPropertiesAsync(Verification.App.GeneralInformation.SessionId,
                        Verification.App.GeneralInformation.BatchId, document.Id, props);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void documentPropertiesSet(object sender, AsyncCompletedEventArgs e)
        {
            proxy.SetDocumentPropertiesCompleted -= documentPropertiesSet;
            lastCommandResult = e;
            
            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Sends only the document's id and Priority; its other fields are not sent.
        /// </summary>
        protected void SetDocumentPriority(Document2 document)
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("SetDocumentPriority method. SessionId = " +
                        Verification.App.GeneralInformation.SessionId + ". BatchId = " +
                        Verification.App.GeneralInformation.BatchId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentNotNull(document != null);

                    proxy.SetDocumentPriorityCompleted += new EventHandler<AsyncCompletedEventArgs>(documentPrioritySet);
                    proxy.SetDocumentPriorityAsync(Verification.App.GeneralInformation.SessionId, document.Id, document.Priority);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Same pattern; only Error is checked.
        /// </summary>
        private void documentPrioritySet(object sender, AsyncCompletedEventArgs e)
        {
            proxy.SetDocumentPriorityCompleted -= documentPrioritySet;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Renews the ticket in GeneralInformation.TicketId for the current session; both ids must
        /// be positive.
        /// </summary>
        protected void UpdateTicket()
        {
            using (OperationContextScope scope = new OperationContextScope((IContextChannel)proxy.InnerChannel))
            {
                try
                {
                    setCredentials();

                    Verification.ApplicationLogger.WriteMessageToLog("UpdateTicket method. SessionId = " +
                        Verification.App.GeneralInformation.SessionId + ". TicketId = " +
                        Verification.App.GeneralInformation.TicketId + ".");

                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.SessionId > 0);
                    Verification.Assertions.ArgumentValid(Verification.App.GeneralInformation.TicketId > 0);

                    proxy.UpdateTicketCompleted += new EventHandler<UpdateTicketCompletedEventArgs>(ticketUpdated);
                    proxy.UpdateTicketAsync(Verification.App.GeneralInformation.SessionId,
                        Verification.App.GeneralInformation.TicketId);
                }
                catch (Exception e)
                {
                    RaiseExecutionFailed(e);
                }
            }
        }

        /// <summary>
        /// Has three failure cases: a server error, a false result, and a missing ticketInfo in the
        /// args. Only when all three checks pass does the sequence resume.
        /// </summary>
        private void ticketUpdated(object sender, UpdateTicketCompletedEventArgs e)
        {
            proxy.UpdateTicketCompleted -= ticketUpdated;
            lastCommandResult = e;

            if (e.Error != null)
            {
                RaiseExecutionFailed(e.Error);
            }
            else if (!e.Result)
            {
                // A false result without a server error is turned into an
                // InvalidOperationException.
                RaiseExecutionFailed(new InvalidOperationException("UpdateTicket method result is false."));
            }
            else if (e.ticketInfo == null)
            {
                // Even with a true result, missing ticket information stops the sequence, so a
                // resumed step can rely on ticketInfo being set.
                RaiseExecutionFailed(new InvalidOperationException("Ticket information is null."));
            }
            else
            {
                executeNextCommand();
            }
        }

        /// <summary>
        /// Written by every completion handler before its error check, so it always holds the most
        /// recent completion, failed or not. It is null until the first command completes.
        /// </summary>
        private System.ComponentModel.AsyncCompletedEventArgs  lastCommandResult = null;
        /// <summary>
        /// The iterator reads this after each yield and casts it to the Completed args type of the
        /// command it just started. A command whose handler only checks Error may therefore leave a
        /// null Result here.
        /// </summary>
        protected AsyncCompletedEventArgs LastCommandResult
        {
            get { return lastCommandResult; }
        }
    }
}
