/*
 * Wraps an asynchronous SOAP client for the document-processing web service so that subclasses can
 * run several service calls one after another. A subclass passes an iterator to
 * ExecuteCommandSequence. Each step of the iterator starts one protected call, such as OpenTask or
 * GetTaskDocuments, and then yields. The matching private completion handler stores the completion
 * arguments in LastCommandResult and resumes the iterator. Every call opens an operation context
 * on the shared proxy, attaches either a ticket cookie or a Basic Authorization header, logs its
 * inputs, validates them and subscribes a handler that removes itself. Any exception while
 * starting a call, any service error or any rejected result stops the sequence and is logged and
 * reported through ExecutionFailed.
 */
namespace Torlatix.WelleLia.WebStations.TaskView
{
	#region Using Directives

	using System;
	using System.Collections.Generic;
	using System.ComponentModel;
	using System.Net;
	using System.ServiceModel;
	using System.ServiceModel.Channels;
	using System.Text;
	using System.Windows.Browser;

	using Torlatix.WelleLia.WebStations.Verification;
	using ApplicationServer = Torlatix.WelleLia.WebStations.Verification.ApplicationServer;

	#endregion

	/// <summary>
	/// Base class for asynchronous application server.
	/// </summary>
	public abstract class AsyncApplicationServerBase
	{
		#region Public Constants

		/// <summary>
		/// Stage type codes that callers pass as the stageType argument of GetAvailableTasksExt or
		/// the sendToStageType argument of CloseTaskEx. Every one of them is positive, so each
		/// passes the stageType &gt; 0 check in GetAvailableTasksExt.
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

		#endregion Public Constants

		#region Class Constructor

		/// <summary>
		/// Class constructor.
		/// </summary>
		protected AsyncApplicationServerBase()
		{
			// The endpoint configuration is chosen by the scheme of ApplicationServerUri. An https
			// scheme selects the configuration named for HTTPS, and any other scheme selects the
			// HTTP one. Uri.Scheme is always lowercase, so it compares directly with
			// Uri.UriSchemeHttps.
			if (App.GeneralInformation.ApplicationServerUri.Scheme == Uri.UriSchemeHttps)
			{
				this._proxy = new ApplicationServer.WelleLiaWebServiceSoapClient("WelleLiaHttpsEndpoint");
			}
			else
			{
				this._proxy = new ApplicationServer.WelleLiaWebServiceSoapClient("WelleLiaHttpEndpoint");
			}
			// The configured endpoint address is replaced by WebServiceUri, so the named
			// configuration supplies only the binding settings. The binding follows the scheme of
			// ApplicationServerUri, even though the address comes from WebServiceUri.
			this._proxy.Endpoint.Address = new EndpointAddress(App.GeneralInformation.WebServiceUri);
		}

		#endregion Class Constructor

		#region Public Properties

		/// <summary>
		/// Gets result of last operation.
		/// </summary>
		protected AsyncCompletedEventArgs LastCommandResult
		{
			// Holds the completion arguments of the most recent finished call, including calls
			// that failed. A resumed sequence can cast it to the specific completion type of the
			// call it just made in order to read that call's Result.
			get { return this._lastCommandResult; }
		}

		#endregion Public Properties

		#region Public Events

		/// <summary>
		/// Occurs after execution failed.
		/// </summary>
		protected event EventHandler<RequestCompletedEventArgs> ExecutionFailed;

		#endregion Public Events

		#region Protected Methods

		/// <summary>
		/// Executes specified command sequence.
		/// </summary>
		/// <param name="commandSequence">Command sequence.</param>
		protected void ExecuteCommandSequence(IEnumerator<int> commandSequence)
		{
			// The sequence must be non-null, and no sequence may already be stored in this
			// instance.
			Assertions.ArgumentNotNull(commandSequence != null);
			Assertions.OperationValid(this._currentCommandSequence == null);

			// The sequence is stored before the first MoveNext. The first step starts a service
			// call, and that call's completion handler reaches executeNextCommand, which reads
			// this field to resume.
			this._currentCommandSequence = commandSequence;
			this.executeNextCommand();
		}

		/// <summary>
		/// Raises execution failed event.
		/// </summary>
		/// <param name="error">Occurred error.</param>
		protected void RaiseExecutionFailed(Exception error)
		{
			// error must be non-null because it is both logged and wrapped in
			// RequestCompletedEventArgs.
			Assertions.ArgumentNotNull(error != null);

			// The error is logged before the subscriber check, so it reaches the log even when no
			// handler is subscribed.
			ApplicationLogger.WriteExceptionToLog(error);

			// Subscribers receive this instance as sender and the error inside
			// RequestCompletedEventArgs.
			if (this.ExecutionFailed != null)
			{
				this.ExecutionFailed(
					this,
					new RequestCompletedEventArgs(error));
			}
		}

		#endregion Protected Methods

		#region Private Methods

		/// <summary>
		/// Advances the stored sequence by one step. MoveNext runs the iterator body up to its next
		/// yield, which normally starts one service call whose completion handler calls back here.
		/// Neither the yielded integer nor MoveNext's return value is read. When the iterator has
		/// no further steps, MoveNext returns false and the chain stops because no new call was
		/// started. With no sequence stored, nothing happens.
		/// </summary>
		private void executeNextCommand()
		{
			try
			{
				if (this._currentCommandSequence != null)
				{
					this._currentCommandSequence.MoveNext();
				}
			}
			catch (Exception exception)
			{
				// Exceptions thrown inside the iterator body during this step are reported here
				// instead of propagating into the completion handler that called this method. The
				// sequence is not advanced again after such a failure.
				this.RaiseExecutionFailed(exception);
			}
		}

		/// <summary>
		/// Attaches credentials to requests sent under the current operation context. It must
		/// therefore run after an OperationContextScope has been created on the proxy's channel and
		/// before the ...Async call. A ticket cookie takes precedence, and the password header is
		/// used only when no ticket is available. With neither a ticket nor a password, nothing is
		/// added.
		/// </summary>
		private void setCredentials()
		{
			// The ticket cookie is read only when UseClientHttp is set. Otherwise ticket is the
			// empty string and the cookie path below is skipped.
			string ticket = App.GeneralInformation.UseClientHttp ? App.GetCookieValue(App.TicketCookieName, "") : "";

			if (!string.IsNullOrEmpty(ticket))
			{
				this._proxy.CookieContainer = new CookieContainer();
				this._proxy.CookieContainer.SetCookies(
					new Uri(App.GeneralInformation.WebServiceUri.Scheme + Uri.SchemeDelimiter + App.GeneralInformation.WebServiceUri.Host),
					App.TicketCookieName + "=" + ticket);
				// Returning here means a call authenticated by ticket does not also get an
				// Authorization header from this method.
				return;
			}

			// Password authentication is attempted only when UserPassword is non-empty. An empty
			// password with no ticket sends the request without credentials.
			if (App.GeneralInformation.UserPassword.Length > 0)
			{
				// Builds the credential text as domain-and-login, then the separator string, then
				// the password. The text is encoded as UTF-8 bytes so that non-ASCII characters
				// survive the Base64 step.
				byte[] userDomainAndLoginBytes =
					Encoding.UTF8.GetBytes(
						App.GeneralInformation.UserDomainAndLogin +
						NonLocalizedStrings.SoapLoginPasswordSeparator +
						App.GeneralInformation.UserPassword);
				// Base64 turns every 3 input bytes into 4 characters and pads a short tail with
				// '='. For example, the two bytes of "ab" become "YWI=".
				string userDomainAndLoginPasswordBase64 = Convert.ToBase64String(userDomainAndLoginBytes);

				// Add the Credentials header to the outgoing request. 
				HttpRequestMessageProperty httpRequestProperty = new HttpRequestMessageProperty();
				// OperationContext.Current is the context made current by the caller's
				// OperationContextScope. Adding the HTTP request property there makes the header
				// apply to messages sent while that scope is active.
				OperationContext.Current.OutgoingMessageProperties.Add(HttpRequestMessageProperty.Name, httpRequestProperty);

				// Add the Authorization header to the Http headers with the username,password values
				httpRequestProperty.Headers[HttpRequestHeader.Authorization] = NonLocalizedStrings.SoapBasicCredentials + userDomainAndLoginPasswordBase64;
			}
		}

		#endregion Private Methods

		#region TorlatixWelleLiaWebService:CancelTask

		/// <summary>
		/// Starts the CancelTask service call for the stored SessionId and TaskId. Like each
		/// service call method below, it creates a scope, attaches credentials, logs, validates,
		/// subscribes its completion handler and starts the asynchronous call. The handler then
		/// resumes the sequence on success.
		/// </summary>
		protected void CancelTask()
		{
			OperationContextScope operationContextScope = null;

			try
			{
				// The scope makes the proxy channel's context current, which setCredentials relies
				// on. It is disposed in finally, so the previous context is restored whether or
				// not starting the call threw.
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				// Logging comes before the checks, so invalid identifiers, for example a TaskId of
				// 0, still appear in the log.
				ApplicationLogger.WriteMessageToLog(
					"CancelTask method. SessionId = " +
					App.GeneralInformation.SessionId +
					". TaskId = " +
					App.GeneralInformation.TaskId +
					".");

				// Both identifiers must be positive. If a check throws, the catch below reports it
				// through ExecutionFailed, and no request is started.
				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);
				Assertions.ArgumentValid(App.GeneralInformation.TaskId > 0);

				// The handler is attached just before the call and detached by the handler itself.
				// This keeps one handler live for each pending CancelTask.
				this._proxy.CancelTaskCompleted += new EventHandler<AsyncCompletedEventArgs>(
					this.taskCanceled);
				this._proxy.CancelTaskAsync(
					App.GeneralInformation.SessionId,
					App.GeneralInformation.TaskId);
			}
			catch (Exception exception)
			{
				// Only exceptions raised while preparing or starting the call arrive here. Server
				// and transport failures arrive later in taskCanceled through e.Error.
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for CancelTask. It detaches itself, records the result and either
		/// reports the error or resumes the sequence.
		/// </summary>
		private void taskCanceled(
			object sender,
			AsyncCompletedEventArgs e)
		{
			// Removing a newly constructed delegate works because delegates for the same method on
			// the same instance compare equal. Without this removal, a later CancelTask would run
			// this handler twice and advance the sequence twice.
			this._proxy.CancelTaskCompleted -= new EventHandler<AsyncCompletedEventArgs>(
				this.taskCanceled);

			// The arguments are stored before the error test, so LastCommandResult reflects failed
			// calls too.
			this._lastCommandResult = e;

			if (e.Error != null)
			{
				// On error the sequence is not advanced, so it stays paused at the step that made
				// this call.
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			// Success resumes the iterator, which may start the next service call from inside this
			// handler.
			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:CancelTask

		#region TorlatixWelleLiaWebService:CloseSession

		protected void CloseSession()
		{
			// AppClosing is set first and unconditionally, so it stays true even if the checks
			// fail or the session cannot be closed.
			App.AppClosing = true;
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"CloseSession method. SessionId = " + App.GeneralInformation.SessionId + ".");

				// Only SessionId is required. Closing a session sends no task or batch identifier.
				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);

				this._proxy.CloseSessionCompleted += new EventHandler<AsyncCompletedEventArgs>(
					this.sessionClosed);
				this._proxy.CloseSessionAsync(
					App.GeneralInformation.SessionId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for CloseSession. It follows the same detach, record, error-or-resume
		/// pattern as the other handlers.
		/// </summary>
		private void sessionClosed(
			object sender,
			AsyncCompletedEventArgs e)
		{
			this._proxy.CloseSessionCompleted -= new EventHandler<AsyncCompletedEventArgs>(
				this.sessionClosed);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:CloseSession

		#region TorlatixWelleLiaWebService:CloseTaskEx

		/// <summary>
		/// Performs CloseTaskEx method using given sendToStageType.
		/// </summary>
		/// <param name="sendToStageType">
		/// Value from the Processing Stage Types is expected.
		/// If a document in this stage can be opened through the Web Verification Station, 
		/// the document is sent to this stage; otherwise the document is sent to the first unprocessed stage.
		/// Also, -1 may be used: 
		/// if the current stage type was Import, the document is sent to the stage of this type; 
		/// if the current stage type was Verification, the document is sent to the next stage of this type; 
		/// in all other cases the document is sent to ExportPre Processing stage.
		/// </param>
		protected void CloseTaskEx(int sendToStageType)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				// Same scope, credentials, log, check and subscribe order as the other calls.
				// setCredentials needs the scope to exist first.
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);

				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"CloseTaskEx method. SessionId = " +
					App.GeneralInformation.SessionId +
					". TaskId = " +
					App.GeneralInformation.TaskId +
					". StageType = " +
					sendToStageType +
					".");

				// Only the session and task identifiers are checked. sendToStageType is not
				// validated here, so -1 and the stage constants above both reach the service
				// unchanged.
				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);
				Assertions.ArgumentValid(App.GeneralInformation.TaskId > 0);

				this._proxy.CloseTaskExCompleted += new EventHandler<AsyncCompletedEventArgs>(
					this.taskClosed);
				this._proxy.CloseTaskExAsync(
					App.GeneralInformation.SessionId,
					App.GeneralInformation.TaskId,
					sendToStageType);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for CloseTaskEx. It carries no result check beyond e.Error.
		/// </summary>
		private void taskClosed(
			object sender,
			AsyncCompletedEventArgs e)
		{
			this._proxy.CloseTaskExCompleted -= new EventHandler<AsyncCompletedEventArgs>(
				this.taskClosed);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:CloseTaskEx

		#region TorlatixWelleLiaWebService:DeleteBatch

		protected void DeleteBatch()
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"DeleteBatch method. SessionId = " +
					App.GeneralInformation.SessionId +
					". BatchId = " +
					App.GeneralInformation.BatchId +
					".");

				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);
				// The batch to delete is the stored BatchId, which must be positive along with
				// SessionId.
				Assertions.ArgumentValid(App.GeneralInformation.BatchId > 0);

				this._proxy.DeleteBatchCompleted += new EventHandler<ApplicationServer.DeleteBatchCompletedEventArgs>(
					this.batchDeleted);
				this._proxy.DeleteBatchAsync(
					App.GeneralInformation.SessionId,
					App.GeneralInformation.BatchId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for DeleteBatch. Unlike most handlers, it also inspects the Boolean
		/// result.
		/// </summary>
		private void batchDeleted(
			object sender,
			ApplicationServer.DeleteBatchCompletedEventArgs e)
		{
			this._proxy.DeleteBatchCompleted -= new EventHandler<ApplicationServer.DeleteBatchCompletedEventArgs>(
				this.batchDeleted);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			// The service reports a refused deletion as a false Result rather than an error. That
			// outcome becomes an InvalidOperationException, so the sequence stops exactly as it
			// would for a transport error.
			if (!e.Result)
			{
				this.RaiseExecutionFailed(
					new InvalidOperationException("DeleteBatch method result is false."));
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:DeleteBatch

		#region TorlatixWelleLiaWebService:GetAttachmentNames

		/// <summary>
		/// Lists attachment names for an object. Unlike most calls here, it performs no identifier
		/// checks. It sends the stored BatchId and ProjectId as they are, along with objectId.
		/// </summary>
		protected void GetAttachmentNames(
			AttachmentType type,
			int objectId)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetAttachmentNames method.");

				this._proxy.GetAttachmentNamesCompleted += new EventHandler<ApplicationServer.GetAttachmentNamesCompletedEventArgs>(
					this.attachmentNamesReceived);
				// The cast sends the enum's underlying integer value of type.
				this._proxy.GetAttachmentNamesAsync(
					(int)type,
					objectId,
					App.GeneralInformation.BatchId,
					App.GeneralInformation.ProjectId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for GetAttachmentNames. The names are left in LastCommandResult for
		/// the next step to read.
		/// </summary>
		private void attachmentNamesReceived(
			object sender,
			ApplicationServer.GetAttachmentNamesCompletedEventArgs e)
		{
			this._proxy.GetAttachmentNamesCompleted -= new EventHandler<ApplicationServer.GetAttachmentNamesCompletedEventArgs>(
				this.attachmentNamesReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetAttachmentNames

		#region TorlatixWelleLiaWebService:GetAvailableTasksExt

		protected void GetAvailableTasksExt(
			int stageType,
			bool onlyPrivateBatches)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetAvailableTasksExt method. SessionId = " +
					App.GeneralInformation.SessionId +
					". ProjectId = " +
					App.GeneralInformation.ProjectId +
					". StageType = " +
					stageType +
					". OnlyPrivateBatches = " +
					onlyPrivateBatches +
					".");

				// SessionId, ProjectId and stageType must all be positive. For example,
				// VerificationStageType (500) passes, while the -1 accepted by CloseTaskEx would
				// fail here.
				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);
				Assertions.ArgumentValid(App.GeneralInformation.ProjectId > 0);
				Assertions.ArgumentValid(stageType > 0);

				this._proxy.GetAvailableTasksExtCompleted += new EventHandler<ApplicationServer.GetAvailableTasksExtCompletedEventArgs>(
					this.tasksReceived);
				this._proxy.GetAvailableTasksExtAsync(
					App.GeneralInformation.SessionId,
					App.GeneralInformation.ProjectId,
					stageType,
					onlyPrivateBatches);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for GetAvailableTasksExt. An empty task list is not treated as a
		/// failure.
		/// </summary>
		private void tasksReceived(
			object sender,
			ApplicationServer.GetAvailableTasksExtCompletedEventArgs e)
		{
			this._proxy.GetAvailableTasksExtCompleted -= new EventHandler<ApplicationServer.GetAvailableTasksExtCompletedEventArgs>(
				this.tasksReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetAvailableTasksExt

		#region TorlatixWelleLiaWebService:GetBatch

		protected void GetBatch(
			int batchId)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetBatch method. BatchId = " +
					batchId +
					".");

				// batchId comes from the argument rather than the stored BatchId, so any positive
				// batch id can be fetched.
				Assertions.ArgumentValid(batchId > 0);

				this._proxy.GetBatchCompleted += new EventHandler<ApplicationServer.GetBatchCompletedEventArgs>(
					this.batchPropertiesReceived);
				this._proxy.GetBatchAsync(
					batchId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void batchPropertiesReceived(
			object sender,
			ApplicationServer.GetBatchCompletedEventArgs e)
		{
			this._proxy.GetBatchCompleted -= new EventHandler<ApplicationServer.GetBatchCompletedEventArgs>(
				this.batchPropertiesReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			// A null Result is treated as failure, so a resumed sequence can read Result without
			// its own null check.
			if (e.Result == null)
			{
				this.RaiseExecutionFailed(
					new InvalidOperationException("GetBatch method result is null."));
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetBatch

		#region TorlatixWelleLiaWebService:GetBatchTypes

		protected void GetBatchTypes()
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetBatchTypes method. ProjectId = " +
					App.GeneralInformation.ProjectId +
					".");

				// Batch types are requested for the stored ProjectId, which must be positive.
				Assertions.ArgumentValid(App.GeneralInformation.ProjectId > 0);

				this._proxy.GetBatchTypesCompleted += new EventHandler<ApplicationServer.GetBatchTypesCompletedEventArgs>(
					this.batchTypesReceived);
				this._proxy.GetBatchTypesAsync(
					App.GeneralInformation.ProjectId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void batchTypesReceived(
			object sender,
			ApplicationServer.GetBatchTypesCompletedEventArgs e)
		{
			this._proxy.GetBatchTypesCompleted -= new EventHandler<ApplicationServer.GetBatchTypesCompletedEventArgs>(
				this.batchTypesReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetBatchTypes

		#region TorlatixWelleLiaWebService:GetBatchTypeTemplates

		protected void GetBatchTypeTemplates(
			int batchTypeId)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetBatchTypeTemplates method. ProjectId = " +
					App.GeneralInformation.ProjectId +
					". BatchTypeId = " +
					batchTypeId +
					".");

				Assertions.ArgumentValid(App.GeneralInformation.ProjectId > 0);
				// Zero is accepted for batchTypeId, unlike the other identifiers checked in this
				// class, which must be greater than zero.
				Assertions.ArgumentValid(batchTypeId >= 0);

				this._proxy.GetBatchTypeTemplatesCompleted += new EventHandler<ApplicationServer.GetBatchTypeTemplatesCompletedEventArgs>(
					this.batchTypeTemplatesReceived);
				this._proxy.GetBatchTypeTemplatesAsync(
					App.GeneralInformation.ProjectId,
					batchTypeId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for GetBatchTypeTemplates. It has no result check beyond e.Error.
		/// </summary>
		private void batchTypeTemplatesReceived(
			object sender,
			ApplicationServer.GetBatchTypeTemplatesCompletedEventArgs e)
		{
			this._proxy.GetBatchTypeTemplatesCompleted -= new EventHandler<ApplicationServer.GetBatchTypeTemplatesCompletedEventArgs>(
				this.batchTypeTemplatesReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetBatchTypeTemplates

		#region TorlatixWelleLiaWebService:GetDetailedBatch

		protected void GetDetailedBatch()
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetDetailedBatch method. BatchId = " +
					App.GeneralInformation.BatchId +
					".");

				// The stored BatchId is used and must be positive.
				Assertions.ArgumentValid(App.GeneralInformation.BatchId > 0);

				this._proxy.GetDetailedBatchCompleted += new EventHandler<ApplicationServer.GetDetailedBatchCompletedEventArgs>(
					this.batchInformationReceived);
				this._proxy.GetDetailedBatchAsync(
					App.GeneralInformation.BatchId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void batchInformationReceived(
			object sender,
			ApplicationServer.GetDetailedBatchCompletedEventArgs e)
		{
			this._proxy.GetDetailedBatchCompleted -= new EventHandler<ApplicationServer.GetDetailedBatchCompletedEventArgs>(
				this.batchInformationReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			// A null Result fails the step before the property loop below dereferences it.
			if (e.Result == null)
			{
				this.RaiseExecutionFailed(
					new InvalidOperationException("GetDetailedBatch method result is null."));
				return;
			}

			// A null Properties collection is allowed and simply skips the normalization.
			if (e.Result.Properties != null)
			{
				foreach (ApplicationServer.RegistrationProperty prop in e.Result.Properties)
				{
					// Null names and values are replaced in place with empty strings, so later
					// steps can use them as strings without null checks. For example, a property
					// with Name null and Value "7" ends up with Name "" and Value "7".
					prop.Name = prop.Name ?? "";
					prop.Value = prop.Value ?? "";
				}
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetDetailedBatch

		#region TorlatixWelleLiaWebService:GetDetailedBatch2

		protected void GetDetailedBatch2()
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetDetailedBatch2 method. BatchId = " +
					App.GeneralInformation.BatchId +
					".");

				// Same stored BatchId requirement as GetDetailedBatch.
				Assertions.ArgumentValid(App.GeneralInformation.BatchId > 0);

				this._proxy.GetDetailedBatch2Completed += new EventHandler<ApplicationServer.GetDetailedBatch2CompletedEventArgs>(
					this.batchInformationReceived2);
				this._proxy.GetDetailedBatch2Async(
					App.GeneralInformation.BatchId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void batchInformationReceived2(
			object sender,
			ApplicationServer.GetDetailedBatch2CompletedEventArgs e)
		{
			this._proxy.GetDetailedBatch2Completed -= new EventHandler<ApplicationServer.GetDetailedBatch2CompletedEventArgs>(
				this.batchInformationReceived2);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			// Only a null Result is rejected. No property normalization is done here, unlike in
			// GetDetailedBatch.
			if (e.Result == null)
			{
				this.RaiseExecutionFailed(
					new InvalidOperationException("GetDetailedBatch2 method result is null."));
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetDetailedBatch2

		#region TorlatixWelleLiaWebService:GetDocument2

		protected void GetDocument2(
			int documentId)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetDocument2 method. DocumentId = " +
					documentId +
					".");

				// Only documentId is checked. The call also sends the stored BatchId, which is not
				// validated in this method.
				Assertions.ArgumentValid(documentId > 0);

				this._proxy.GetDocument2Completed += new EventHandler<ApplicationServer.GetDocument2CompletedEventArgs>(
					this.documentInformationReceived);
				this._proxy.GetDocument2Async(
					App.GeneralInformation.BatchId,
					documentId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void documentInformationReceived(
			object sender,
			ApplicationServer.GetDocument2CompletedEventArgs e)
		{
			this._proxy.GetDocument2Completed -= new EventHandler<ApplicationServer.GetDocument2CompletedEventArgs>(
				this.documentInformationReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			// A null Result fails the step, matching the other lookups that return a single
			// object.
			if (e.Result == null)
			{
				this.RaiseExecutionFailed(
					new InvalidOperationException("GetDocument2 method result is null."));
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetDocument2

		#region TorlatixWelleLiaWebService:GetNewTicket

		protected void GetNewTicket(int ticketType)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetNewTicket method. SessionId = " +
					App.GeneralInformation.SessionId +
					". TicketType = " +
					ticketType +
					".");

				// Only SessionId is checked. ticketType is passed through unchanged.
				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);

				this._proxy.GetNewTicketCompleted += new EventHandler<ApplicationServer.GetNewTicketCompletedEventArgs>(
					this.ticketReceived);
				this._proxy.GetNewTicketAsync(
					App.GeneralInformation.SessionId, ticketType);
			}
			catch (Exception exception)
			{
				// Failures while starting the call are wrapped in an InvalidOperationException
				// carrying the CannotGetTicket message, with the original kept as InnerException.
				this.RaiseExecutionFailed(
					new InvalidOperationException(StrRes.CannotGetTicket, exception));
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void ticketReceived(
			object sender,
			ApplicationServer.GetNewTicketCompletedEventArgs e)
		{
			this._proxy.GetNewTicketCompleted -= new EventHandler<ApplicationServer.GetNewTicketCompletedEventArgs>(
				this.ticketReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				// Service errors get the same CannotGetTicket wrapping as start failures, so
				// subscribers see one kind of failure for ticket requests.
				this.RaiseExecutionFailed(
					new InvalidOperationException(StrRes.CannotGetTicket, e.Error));
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetNewTicket

		#region TorlatixWelleLiaWebService:GetProcessingStagesExt

		protected void GetProcessingStagesExt()
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetProcessingStagesExt method. ProjectId = " +
					App.GeneralInformation.ProjectId +
					".");

				// ProjectId must be positive because it is the only argument that varies.
				Assertions.ArgumentValid(App.GeneralInformation.ProjectId > 0);

				this._proxy.GetProcessingStagesExtCompleted += new EventHandler<ApplicationServer.GetProcessingStagesExtCompletedEventArgs>(
					this.processingStagesReceived);
				// The remaining three arguments are fixed on every call: -1, -1 and an empty
				// string.
				this._proxy.GetProcessingStagesExtAsync(
					App.GeneralInformation.ProjectId,
					-1,
					-1,
					string.Empty);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void processingStagesReceived(
			object sender,
			ApplicationServer.GetProcessingStagesExtCompletedEventArgs e)
		{
			this._proxy.GetProcessingStagesExtCompleted -= new EventHandler<ApplicationServer.GetProcessingStagesExtCompletedEventArgs>(
				this.processingStagesReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetProcessingStagesExt

		#region TorlatixWelleLiaWebService:GetTaskDocuments

		protected void GetTaskDocuments()
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetTaskDocuments method. TaskId = " +
					App.GeneralInformation.TaskId +
					".");

				// Documents are requested for the stored TaskId, which must be positive.
				Assertions.ArgumentValid(App.GeneralInformation.TaskId > 0);

				this._proxy.GetTaskDocumentsCompleted += new EventHandler<ApplicationServer.GetTaskDocumentsCompletedEventArgs>(
					this.documentsReceived);
				this._proxy.GetTaskDocumentsAsync(
					App.GeneralInformation.TaskId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for GetTaskDocuments. An empty document list is passed on like any
		/// other result.
		/// </summary>
		private void documentsReceived(
			object sender,
			ApplicationServer.GetTaskDocumentsCompletedEventArgs e)
		{
			this._proxy.GetTaskDocumentsCompleted -= new EventHandler<ApplicationServer.GetTaskDocumentsCompletedEventArgs>(
				this.documentsReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetTaskDocuments

		#region TorlatixWelleLiaWebService:GetUser

		protected void GetUser(
			int userId)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetUser method. UserId = " +
					userId +
					".");

				// userId is the argument, not a stored value, and must be positive.
				Assertions.ArgumentValid(userId > 0);

				this._proxy.GetUserCompleted += new EventHandler<ApplicationServer.GetUserCompletedEventArgs>(
					this.userPropertiesReceived);
				this._proxy.GetUserAsync(
					userId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void userPropertiesReceived(
			object sender,
			ApplicationServer.GetUserCompletedEventArgs e)
		{
			this._proxy.GetUserCompleted -= new EventHandler<ApplicationServer.GetUserCompletedEventArgs>(
				this.userPropertiesReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetUser

		#region TorlatixWelleLiaWebService:GetTemplates

		protected void GetTemplates()
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"GetTemplates method. ProjectId = " +
					App.GeneralInformation.ProjectId +
					".");

				Assertions.ArgumentValid(App.GeneralInformation.ProjectId > 0);

				// Subscribed through method group conversion. The removal in templatesReceived
				// uses an explicitly constructed delegate for the same method and instance, which
				// compares equal and still detaches it.
				this._proxy.GetTemplatesCompleted += this.templatesReceived;
				this._proxy.GetTemplatesAsync(
					App.GeneralInformation.ProjectId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void templatesReceived(
			object sender,
			ApplicationServer.GetTemplatesCompletedEventArgs e)
		{
			this._proxy.GetTemplatesCompleted -= new EventHandler<ApplicationServer.GetTemplatesCompletedEventArgs>(
				this.templatesReceived);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			// A null Result is rejected, so a resumed sequence can enumerate the templates
			// directly.
			if (e.Result == null)
			{
				this.RaiseExecutionFailed(
					new InvalidOperationException("GetTemplates method result is null."));
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:GetTemplates

		#region TorlatixWelleLiaWebService:IsSessionExists

		protected void IsSessionExists(int sessionId)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"IsSessionExists method. SessionId = " +
					sessionId +
					".");

				// The argument, not the stored SessionId, is checked and sent. This lets any
				// positive session id be tested.
				Assertions.ArgumentValid(sessionId > 0);

				this._proxy.IsSessionExistsCompleted += new EventHandler<ApplicationServer.IsSessionExistsCompletedEventArgs>(
					this.isSessionExistsCompleted);
				this._proxy.IsSessionExistsAsync(sessionId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void isSessionExistsCompleted(
			object sender,
			ApplicationServer.IsSessionExistsCompletedEventArgs e)
		{
			this._proxy.IsSessionExistsCompleted -= new EventHandler<ApplicationServer.IsSessionExistsCompletedEventArgs>(
				this.isSessionExistsCompleted);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			// Nothing in e beyond Error is inspected. The answer is left in LastCommandResult for
			// the next step.
			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:IsSessionExists

		#region TorlatixWelleLiaWebService:LoadAttachment

		protected void LoadAttachment(
			AttachmentType type,
			int objectId,
			string name)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"LoadAttachment method.");

				this._proxy.LoadAttachmentCompleted += new EventHandler<ApplicationServer.LoadAttachmentCompletedEventArgs>(
					this.attachmentLoaded);
				// SessionId, BatchId and ProjectId are sent as stored without positivity checks.
				// type goes over as its integer value, and name is passed unchanged.
				this._proxy.LoadAttachmentAsync(
					App.GeneralInformation.SessionId,
					(int)type,
					objectId,
					App.GeneralInformation.BatchId,
					App.GeneralInformation.ProjectId,
					name);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for LoadAttachment. The loaded content stays in LastCommandResult.
		/// </summary>
		private void attachmentLoaded(
			object sender,
			ApplicationServer.LoadAttachmentCompletedEventArgs e)
		{
			this._proxy.LoadAttachmentCompleted -= new EventHandler<ApplicationServer.LoadAttachmentCompletedEventArgs>(
				this.attachmentLoaded);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:LoadAttachment

		#region TorlatixWelleLiaWebService:OpenSessionEx

		/// <summary>
		/// Opens a session using the specified role type and station type.
		/// </summary>
		/// <param name="roleType">Role type.</param>
		/// <param name="stationType">Station type.</param>
		protected void OpenSessionEx(int roleType, int stationType)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"OpenSession method. RoleType = " +
					roleType +
					". StationType = " +
					stationType +
					".");

				// No stored identifier is checked or sent. Only roleType and stationType go to the
				// service.
				this._proxy.OpenSessionExCompleted += new EventHandler<ApplicationServer.OpenSessionExCompletedEventArgs>(
					this.sessionOpened);
				this._proxy.OpenSessionExAsync(roleType, stationType);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for OpenSessionEx. Whatever the service returns is left in
		/// LastCommandResult for the next step to read.
		/// </summary>
		private void sessionOpened(
			object sender,
			ApplicationServer.OpenSessionExCompletedEventArgs e)
		{
			this._proxy.OpenSessionExCompleted -= new EventHandler<ApplicationServer.OpenSessionExCompletedEventArgs>(
				this.sessionOpened);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:OpenSessionEx

		#region TorlatixWelleLiaWebService:OpenTask

		protected void OpenTask()
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"OpenTask method. SessionId = " +
					App.GeneralInformation.SessionId +
					". TaskId = " +
					App.GeneralInformation.TaskId +
					".");

				// Opening a task needs both a positive SessionId and a positive TaskId from the
				// stored information.
				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);
				Assertions.ArgumentValid(App.GeneralInformation.TaskId > 0);

				this._proxy.OpenTaskCompleted += new EventHandler<ApplicationServer.OpenTaskCompletedEventArgs>(
					this.taskOpened);
				this._proxy.OpenTaskAsync(
					App.GeneralInformation.SessionId,
					App.GeneralInformation.TaskId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void taskOpened(
			object sender,
			ApplicationServer.OpenTaskCompletedEventArgs e)
		{
			this._proxy.OpenTaskCompleted -= new EventHandler<ApplicationServer.OpenTaskCompletedEventArgs>(
				this.taskOpened);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:OpenTask

		#region TorlatixWelleLiaWebService:PostponeTask

		/// <summary>
		/// Postpone task for single user with comment about the reason of postponement.
		/// </summary>
		/// <param name="taskId"> Id of task. </param>
		/// <param name="comment"> Comment about reason for postpone task. </param>
		protected void PostponeTask(
			int taskId,
			string comment)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				// Only the task id is logged. comment is sent as given.
				ApplicationLogger.WriteMessageToLog(
					"PostponeTask method. TaskId = " +
					taskId +
					".");

				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);
				// taskId is the argument, not the stored TaskId. Only the session id comes from
				// App.GeneralInformation.
				Assertions.ArgumentValid(taskId > 0);

				this._proxy.PostponeTaskCompleted += new EventHandler<AsyncCompletedEventArgs>(
					this.taskPostponed);
				this._proxy.PostponeTaskAsync(
					App.GeneralInformation.SessionId,
					taskId,
					comment);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Performs postpone task for single user.
		/// </summary>
		/// <param name="taskId"> Id of task. </param>
		protected void PostponeTask(
			int taskId)
		{
			// Delegates with an empty comment, so both overloads share one request path and one
			// completion handler.
			this.PostponeTask(taskId, string.Empty);
		}

		/// <summary>
		/// Completion handler for both PostponeTask overloads.
		/// </summary>
		private void taskPostponed(
			object sender,
			AsyncCompletedEventArgs e)
		{
			this._proxy.PostponeTaskCompleted -= new EventHandler<AsyncCompletedEventArgs>(
				this.taskPostponed);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:PostponeTask

		#region TorlatixWelleLiaWebService:RemoveAttachment

		protected void RemoveAttachment(
			AttachmentType type,
			int objectId,
			string name)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"RemoveAttachment method.");

				this._proxy.RemoveAttachmentCompleted += new EventHandler<AsyncCompletedEventArgs>(
					this.attachmentRemoved);
				// Sends the same addressing values as LoadAttachment: the stored SessionId,
				// BatchId and ProjectId without checks, the enum as an integer, and the attachment
				// name.
				this._proxy.RemoveAttachmentAsync(
					App.GeneralInformation.SessionId,
					(int)type,
					objectId,
					App.GeneralInformation.BatchId,
					App.GeneralInformation.ProjectId,
					name);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void attachmentRemoved(
			object sender,
			AsyncCompletedEventArgs e)
		{
			this._proxy.RemoveAttachmentCompleted -= new EventHandler<AsyncCompletedEventArgs>(
				this.attachmentRemoved);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:RemoveAttachment

		#region TorlatixWelleLiaWebService:SaveAttachment

		protected void SaveAttachment(
			AttachmentType type,
			int objectId,
			string name,
			byte[] bytes)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"SaveAttachment method.");

				// Name and content are wrapped in the service's File type. name and bytes are
				// assigned without checks, so null or empty values reach the service as given.
				ApplicationServer.File attachment = new ApplicationServer.File();
				attachment.Name = name;
				attachment.Bytes = bytes;

				this._proxy.SaveAttachmentCompleted += new EventHandler<AsyncCompletedEventArgs>(
					this.attachmentSaved);
				this._proxy.SaveAttachmentAsync(
					App.GeneralInformation.SessionId,
					(int)type,
					objectId,
					App.GeneralInformation.BatchId,
					App.GeneralInformation.ProjectId,
					attachment);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for SaveAttachment. It has no result check beyond e.Error.
		/// </summary>
		private void attachmentSaved(
			object sender,
			AsyncCompletedEventArgs e)
		{
			this._proxy.SaveAttachmentCompleted -= new EventHandler<AsyncCompletedEventArgs>(
				this.attachmentSaved);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:SaveAttachment

		#region TorlatixWelleLiaWebService:UpdateBatch

		protected void UpdateBatch(
			ApplicationServer.Batch batch)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				// The log expression tolerates a null batch by printing "null", because logging
				// runs before the null check below.
				ApplicationLogger.WriteMessageToLog(
					"UpdateBatch method. SessionId = " +
					App.GeneralInformation.SessionId +
					". BatchId = " +
					(batch != null ? batch.Id.ToString() : "null") +
					".");

				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);
				// A null batch is rejected here after it has been logged.
				Assertions.ArgumentNotNull(batch != null);

				this._proxy.UpdateBatchCompleted += new EventHandler<AsyncCompletedEventArgs>(
					this.batchUpdated);
				this._proxy.UpdateBatchAsync(
					App.GeneralInformation.SessionId,
					batch);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void batchUpdated(
			object sender,
			AsyncCompletedEventArgs e)
		{
			this._proxy.UpdateBatchCompleted -= new EventHandler<AsyncCompletedEventArgs>(
				this.batchUpdated);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:UpdateBatch

		#region TorlatixWelleLiaWebService:SetDocumentProperties

		protected void SetDocumentProperties(ApplicationServer.Document2 document)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"SetDocumentProperties method. SessionId = " +
					App.GeneralInformation.SessionId +
					". BatchId = " +
					App.GeneralInformation.BatchId +
					".");

				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);
				Assertions.ArgumentNotNull(document != null);

				// The handler is subscribed before the properties are copied.
				this._proxy.SetDocumentPropertiesCompleted += new EventHandler<AsyncCompletedEventArgs>(
					this.documentPropertiesSet);
				// Copies the first PropertiesCount entries of document.Properties into the
				// service's collection type. For example, a PropertiesCount of 3 copies indices 0,
				// 1 and 2, and entries beyond that count are not sent.
				ApplicationServer.properties properties = new ApplicationServer.properties();
				for (int i = 0; i < document.PropertiesCount; i++)
				{
					properties.Add(document.Properties[i]);
				}
				// The stored BatchId and the document's own Id identify which document receives
				// the properties.
				this._proxy.SetDocumentPropertiesAsync(
					App.GeneralInformation.SessionId,
					App.GeneralInformation.BatchId,
					document.Id,
					properties);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void documentPropertiesSet(
			object sender,
			AsyncCompletedEventArgs e)
		{
			this._proxy.SetDocumentPropertiesCompleted -= new EventHandler<AsyncCompletedEventArgs>(
				this.documentPropertiesSet);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:SetDocumentProperties

		#region TorlatixWelleLiaWebService:SetDocumentPriority

		protected void SetDocumentPriority(ApplicationServer.Document2 document)
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"SetDocumentPriority method. SessionId = " +
					App.GeneralInformation.SessionId +
					". BatchId = " +
					App.GeneralInformation.BatchId +
					".");

				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);
				Assertions.ArgumentNotNull(document != null);

				this._proxy.SetDocumentPriorityCompleted += new EventHandler<AsyncCompletedEventArgs>(
					this.documentPrioritySet);
				// Only the document's Id and Priority are sent. No batch identifier is part of
				// this call.
				this._proxy.SetDocumentPriorityAsync(
					App.GeneralInformation.SessionId,
					document.Id,
					document.Priority);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		/// <summary>
		/// Completion handler for SetDocumentPriority. It follows the standard detach, record,
		/// error-or-resume pattern.
		/// </summary>
		private void documentPrioritySet(
			object sender,
			AsyncCompletedEventArgs e)
		{
			this._proxy.SetDocumentPriorityCompleted -= new EventHandler<AsyncCompletedEventArgs>(
				this.documentPrioritySet);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:SetDocumentPriority

		#region TorlatixWelleLiaWebService:UpdateTicket

		/// <summary>
		/// Updates the current ticket.
		/// </summary>
		protected void UpdateTicket()
		{
			OperationContextScope operationContextScope = null;

			try
			{
				operationContextScope = new OperationContextScope((IContextChannel)this._proxy.InnerChannel);
				setCredentials();

				ApplicationLogger.WriteMessageToLog(
					"UpdateTicket method. SessionId = " +
					App.GeneralInformation.SessionId +
					". TicketId = " +
					App.GeneralInformation.TicketId +
					".");

				Assertions.ArgumentValid(App.GeneralInformation.SessionId > 0);
				// Both the session and the stored ticket identifier must be positive before the
				// update is requested.
				Assertions.ArgumentValid(App.GeneralInformation.TicketId > 0);

				this._proxy.UpdateTicketCompleted += new EventHandler<ApplicationServer.UpdateTicketCompletedEventArgs>(
					this.ticketUpdated);
				this._proxy.UpdateTicketAsync(
					App.GeneralInformation.SessionId,
					App.GeneralInformation.TicketId);
			}
			catch (Exception exception)
			{
				this.RaiseExecutionFailed(exception);
			}
			finally
			{
				if (operationContextScope != null)
				{
					operationContextScope.Dispose();
				}
			}
		}

		private void ticketUpdated(
			object sender,
			ApplicationServer.UpdateTicketCompletedEventArgs e)
		{
			this._proxy.UpdateTicketCompleted -= new EventHandler<ApplicationServer.UpdateTicketCompletedEventArgs>(
				this.ticketUpdated);

			this._lastCommandResult = e;

			if (e.Error != null)
			{
				this.RaiseExecutionFailed(e.Error);
				return;
			}

			// A false Result fails the step even though no error was reported.
			if (!e.Result)
			{
				this.RaiseExecutionFailed(
					new InvalidOperationException("UpdateTicket method result is false."));
				return;
			}

			// Even with a true Result, the step fails when ticketInfo is null. A resumed sequence
			// can therefore read the ticket information from LastCommandResult without a null
			// check.
			if (e.ticketInfo == null)
			{
				this.RaiseExecutionFailed(
					new InvalidOperationException("Ticket information is null."));
				return;
			}

			this.executeNextCommand();
		}

		#endregion TorlatixWelleLiaWebService:UpdateTicket

		#region Private Fields

		/// <summary>
		/// A single client shared by every call in this class. Each operation has its own Completed
		/// event on it, and setCredentials may replace its CookieContainer.
		/// </summary>
		private ApplicationServer.WelleLiaWebServiceSoapClient _proxy;

		/// <summary>
		/// The iterator being driven. executeNextCommand advances it after each successful
		/// completion.
		/// </summary>
		private IEnumerator<int> _currentCommandSequence;

		/// <summary>
		/// Overwritten by every completion handler, successful or not, before it tests for an
		/// error.
		/// </summary>
		private AsyncCompletedEventArgs _lastCommandResult;

		#endregion Private Fields
	}
}
