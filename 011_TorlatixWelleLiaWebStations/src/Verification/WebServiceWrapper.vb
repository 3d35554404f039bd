' Wraps the application server's web service API for a front-office web station, covering
' sessions, batches, documents, tasks, rule-check requests, per-user settings and login. Each
' method creates its own WebServiceInitializer, uses its Service, and releases it in a Finally
' block, so no connection is held between calls. Shared state lives in UserProfile. Methods read
' the current user, session, project and task ids from it as implicit arguments and write back the
' ids they open or close. The expected order is TryLogin to set the user, then OpenSession, then
' GetTask, GetTaskFromStage or OpenTask to take a task, and finally one of the task-finishing
' methods, which close the task and the session and reset both ids.
Imports Torlatix.WelleLia.WebStations.ApplicationServerApi
Imports System.Threading
Imports System.Configuration

Namespace Verification
''' <summary>
''' Class for proccesing with web service
''' </summary>
Public Module WebServiceWrapper
	''' <summary>
	''' Role type sent to the server when opening front-office sessions and querying allowed batch
	''' types, and used as the operator type when checking for web office station projects.
	''' </summary>
	Private Const frontOfficeRoleType As Integer = 13
	''' <summary>
	''' Station type paired with frontOfficeRoleType on every OpenSessionEx call in this module.
	''' </summary>
	Private Const frontOfficeStationType As Integer = 11
	Public Const WinAuthUserName As String = "system{/*WinAuthUserName*/}metsys"
	Public Const CreatingBatchDescSetting As String = "WebFOCreatingBatchDescs"
	''' <summary>
	''' Stage passed to CloseTaskEx by CloseCurrentTask; SendCurrentTaskToStage passes a
	''' caller-chosen stage instead.
	''' </summary>
	Private Const commitVerificationStage As Integer = 510
	''' <summary>
	''' Pause between status queries in CheckRules; with the default 50-second timeout that allows
	''' roughly 50 polls, fewer when each server call takes time.
	''' </summary>
	Private Const ServerCheckPeriodInMilliSeconds As Integer = 1000

	''' <summary>
	''' Windows authentication always yields WebServiceUrl. Otherwise the UseCustomAuthentication
	''' app setting must equal "true" in any letter case to select ExternalWebServiceUrl; a missing
	''' value or any other text, such as "yes", falls back to WebServiceUrl.
	''' </summary>
	Public Function GetApplicationServerSuffix(ByVal useWindowsAuth As Boolean) As String
		' With Windows authentication the empty string short-circuits the test below, so the
		' config value is never read.
		Dim customAuthentication As String = If(useWindowsAuth, "", ConfigurationManager.AppSettings("UseCustomAuthentication"))
		If String.IsNullOrEmpty(customAuthentication) OrElse customAuthentication.ToLower() <> "true" Then
			Return Resources.NonLocalizedResources.WebServiceUrl
		Else
			Return Resources.NonLocalizedResources.ExternalWebServiceUrl
		End If
	End Function

	''' <summary>
	''' Used when RuleCheckTimeoutInSeconds is missing or not an integer.
	''' </summary>
	Private ReadOnly DefaultTimeoutInSeconds As Integer = 50

	''' <summary>
	''' Creates a rule-check request for the current task's batch, then polls its status until it is
	''' Completed or Failed or the timeout passes. On timeout it returns the last polled status,
	''' which is not terminal. requestId returns the server's request id for a later
	''' FinishRuleChecking call, or 0 on failure. If the configured timeout is zero or negative, the
	''' loop never runs and Unknown is returned.
	''' </summary>
	Public Function CheckRules(ByVal sessionId As Integer, ByRef requestId As Integer) As CheckRulesRequestStatus
		Dim timeout As Integer = DefaultTimeoutInSeconds
		Try
			' Integer.Parse throws both for Nothing (a missing key) and for non-numeric text, so
			' the Catch covers both cases.
			timeout = Integer.Parse(ConfigurationManager.AppSettings("RuleCheckTimeoutInSeconds"))
		Catch ex As Exception
			AddExceptionToEventLog(ex)
			timeout = DefaultTimeoutInSeconds
		End Try

		' Reset before any server call so that an exception thrown before CreateRequest still
		' leaves the caller with 0.
		requestId = 0
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Try
				Dim request As New ServerRequest()
				' GetBatchId requires CurrentTaskId > 0 and opens its own initializer. It sits
				' inside the inner Try, so a failure here yields Failed rather than an exception.
				request.BatchId = GetBatchId()
				request.SessionId = sessionId
				request.TaskId = UserProfile.CurrentTaskId

				requestId = service.CreateRequest(request)

				Dim startTime As DateTime = DateTime.Now
				Dim statusCode As CheckRulesRequestStatus = CheckRulesRequestStatus.Unknown

				' Compares elapsed wall-clock time, so each iteration costs one status query plus
				' one second of sleep.
				While DateTime.Now - startTime < TimeSpan.FromSeconds(timeout)
					statusCode = CType(service.GetRequestStatus(requestId), CheckRulesRequestStatus)

					' A terminal status ends polling at once, without a final sleep.
					If statusCode = CheckRulesRequestStatus.Completed OrElse statusCode = CheckRulesRequestStatus.Failed Then
						Exit While
					End If

					Thread.Sleep(ServerCheckPeriodInMilliSeconds)
				End While

				' Reached only when no call threw; the Catch path leaves LastRequestId untouched.
				UserProfile.LastRequestId = requestId
				Return statusCode
			Catch
				' A zero id makes FinishRuleChecking, which skips ids not above zero, do nothing
				' for this request.
				requestId = 0
				Return CheckRulesRequestStatus.Failed
			End Try
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' Deletes the server request under the given session and clears UserProfile.LastRequestId. A
	''' non-positive id skips both, but an initializer is still created and released.
	''' </summary>
	Public Sub FinishRuleChecking(ByVal sessionId As Integer, ByVal requestId As Integer)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			If requestId > 0 Then
				service.DeleteRequest(requestId, sessionId)
				UserProfile.LastRequestId = 0
			End If
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' Creates a request for explicitly given session, task and batch ids, then queries its status
	''' repeatedly, without pausing, for as long as it is still Created. Returns the message of any
	''' exception, or an empty string once the status has moved on.
	''' </summary>
	Public Function ProcessXmlRequest(ByVal sessionID As Integer, ByVal taskID As Integer, ByVal batchID As Integer) As String
		Try
			Dim webServiceInit As WebServiceInitializer = Nothing
			Try
				webServiceInit = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
				Dim request As New ServerRequest()
				request.BatchId = batchID
				request.SessionId = sessionID
				request.TaskId = taskID

				Dim requestId As Integer = service.CreateRequest(request)
				' The status is compared with RequestProcessingStatus here, whereas CheckRules
				' casts it to CheckRulesRequestStatus.
				While service.GetRequestStatus(requestId) = RequestProcessingStatus.Created
				End While
			Finally
				WebServiceInitializer.Deinitialize(webServiceInit)
			End Try
		Catch ex As Exception
			Return ex.Message
		End Try
		Return ""
	End Function

	''' <summary>
	''' Test projects get the localized TestProject text appended to their name, so they can be told
	''' apart in project lists.
	''' </summary>
	Private Function getProjectName(ByVal desc As ApplicationServerApi.Project) As String
		If desc.IsTestProject Then
			Return desc.Name & Resources.GlobalResources.TestProject
		Else
			Return desc.Name
		End If
	End Function

	''' <summary>
	''' Returns released projects list
	''' </summary>
	''' <returns></returns>
	Public Function GetProjects() As List(Of ProjectProperties)
		' Returns an empty list when the server returns Nothing; otherwise projects keep the
		' server's order.
		Dim projects As New List(Of ProjectProperties)()
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Dim projectsInfo As ApplicationServerApi.Project() = service.GetProjects()
			If projectsInfo IsNot Nothing Then
				For Each projectInfo As ApplicationServerApi.Project In projectsInfo
					projects.Add(New ProjectProperties(projectInfo.Id, projectInfo.Guid, getProjectName(projectInfo)))
				Next
			End If
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
		Return projects
	End Function

	''' <summary>
	''' A project is returned only if it passes three filters: the server lists it for the user and
	''' operatorType, at least one batch type allowed for the front-office role belongs to it, and a
	''' temporary front-office session sees at least one queue in it. Any exception yields an empty
	''' list after an attempt to close that temporary session.
	''' </summary>
	Public Function GetAvailableProjects(ByVal operatorType As Integer) As List(Of ProjectProperties)
		Dim result As New List(Of ProjectProperties)()

		Dim webServiceInit As WebServiceInitializer = Nothing

		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service

			Dim sessionId As Integer = 0
			Try
				Dim userId As Integer = UserProfile.CurrentUserId
				Dim projectsInfo As ApplicationServerApi.Project() = service.GetProjectsForUser(userId, operatorType)
				If projectsInfo Is Nothing Then
					Return New List(Of ProjectProperties)()
				End If

				' Distinct project ids taken from the allowed batch types; for example, batch
				' types with project ids 4, 4 and 7 give [4, 7].
				Dim availableProjectIds As New List(Of Integer)()
				Dim allowedBatchTypes As BatchTypeIdentity() = service.GetAllowedBatchTypes(userId, frontOfficeRoleType, 0)
				If allowedBatchTypes Is Nothing Then
					Return New List(Of ProjectProperties)()
				End If
				For Each batchTypeId As BatchTypeIdentity In allowedBatchTypes
					If Not availableProjectIds.Contains(batchTypeId.ProjectId) Then
						availableProjectIds.Add(batchTypeId.ProjectId)
					End If
				Next

				' This temporary session is separate from UserProfile.CurrentSessionId. It is
				' opened only after both early returns, so those returns leave no session open.
				sessionId = service.OpenSessionEx(frontOfficeRoleType, frontOfficeStationType)
				For Each projectInfo As ApplicationServerApi.Project In projectsInfo
					If availableProjectIds.Contains(projectInfo.Id) Then
						Dim queues As Queue() = service.GetAvailableQueues(sessionId, projectInfo.Id)
						If queues IsNot Nothing AndAlso queues.Length <> 0 Then
							result.Add(New ProjectProperties(projectInfo.Id, projectInfo.Guid, getProjectName(projectInfo)))
						End If
					End If
				Next
				' Closed on the success path; on an exception the Catch below closes it.
				service.CloseSession(sessionId)
			Catch
				' sessionId is still 0 if the failure came before OpenSessionEx, so there is
				' nothing to close. A failure while closing is swallowed so the empty list is
				' still returned.
				If sessionId > 0 Then
					Try
						service.CloseSession(sessionId)
					Catch
					End Try
				End If
				Return New List(Of ProjectProperties)()
			End Try
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try

		Return result
	End Function

	''' <summary>
	''' Returns batchtypes for the project which have permission.
	''' </summary>
	''' <param name="projectID">Project ID</param>
	''' <returns></returns>
	Public Function GetAvailableBatchTypes(ByVal projectID As Integer) As List(Of BatchType)
		' Queue availability is queried per session, so an open current session is required.
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0)
		Dim result As New List(Of BatchType)()
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service = webServiceInit.Service

			Dim availableQueues = service.GetAvailableQueues(UserProfile.CurrentSessionId, projectID)
			Dim processingStages = service.GetProcessingStages(projectID, -1, -1, "")

			If availableQueues Is Nothing OrElse processingStages Is Nothing Then
				Return result
			End If

			' Each queue contributes the batch type of the first stage whose Id equals the queue's
			' Id, without duplicates. For example, queues 5 and 8 with stages 5→type 2, 8→type 2
			' and 9→type 3 give [2].
			Dim availableBatchTypeIds As New List(Of Integer)()
			For Each availableQueue In availableQueues
				For Each stage In processingStages
					If stage.Id = availableQueue.Id Then
						If availableBatchTypeIds.Contains(stage.BatchTypeId) Then
							' Both branches leave the inner loop; the Contains check only prevents
							' adding the same batch type twice.
							Exit For
						End If
						availableBatchTypeIds.Add(stage.BatchTypeId)
						Exit For
					End If
				Next
			Next

			' Batch type id 0 gets a locally built entry with the localized default name and no
			' property definitions, placed first in the result.
			If availableBatchTypeIds.Contains(0) Then
				Dim defaultBatchType = New BatchType()
				defaultBatchType.Id = 0
				defaultBatchType.Name = Resources.GlobalResources.DefaultBatchType
				defaultBatchType.PropertyDefsCount = 0
				result.Add(defaultBatchType)
			End If

			Dim batchTypes = service.GetBatchTypes(projectID)
			If batchTypes IsNot Nothing Then
				For Each currentBatchType In batchTypes
					' After the optional default entry, batch types keep the order returned by
					' GetBatchTypes.
					If availableBatchTypeIds.Contains(currentBatchType.Id) Then
						result.Add(currentBatchType)
					End If
				Next
			End If
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
		Return result
	End Function

	''' <summary>
	''' Opens current session
	''' </summary>
	Public Sub OpenSession()
		' Reuses the current session if the server still knows it; otherwise opens a new
		' front-office session and stores its id. OrElse avoids asking the server about ids of
		' zero or less.
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()

			Dim service = webServiceInit.Service

			If UserProfile.CurrentSessionId <= 0 OrElse Not service.IsSessionExists(UserProfile.CurrentSessionId) Then
				UserProfile.CurrentSessionId = service.OpenSessionEx(frontOfficeRoleType, frontOfficeStationType)
			End If
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' Close current session
	''' </summary>
	Public Sub CloseSession()
		' The stored id is cleared only when the overload reports success, so after a failure it
		' is kept and a later call can retry.
		If UserProfile.CurrentSessionId > 0 AndAlso CloseSession(UserProfile.CurrentSessionId) Then
			UserProfile.CurrentSessionId = 0
		End If
	End Sub

	''' <summary>
	''' Closes specified session 
	''' </summary>
	Public Function CloseSession(ByVal sessionID As Integer) As Boolean
		' Returns True even when the session no longer exists on the server. It returns False only
		' when an exception occurs; the empty Catch swallows that exception and execution falls
		' through to the final Return.
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()

			Dim service = webServiceInit.Service
			If service.IsSessionExists(sessionID) Then
				service.CloseSession(sessionID)
			End If
			Return True
		Catch
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
		Return False
	End Function

	''' <summary>
	''' Close specified session with specified task
	''' </summary>
	''' <param name="sessionID">Session ID</param>
	''' <param name="taskID">Task ID</param>
	Public Sub CloseCustomSessionWithTask(ByVal sessionID As Integer, ByVal taskID As Integer)
		' Non-positive ids return without contacting the server. Unlike CloseSession(Integer),
		' exceptions from the server reach the caller.
		If sessionID <= 0 Then
			Return
		End If
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()

			Dim service = webServiceInit.Service
			If service.IsSessionExists(sessionID) Then
				service.CloseSession(sessionID)
			End If
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' Checks if the specified session exists
	''' </summary>
	''' <param name="sessionID">Session ID </param>
	''' <returns></returns>
	Public Function IsSessionExists(ByVal sessionID As Integer) As Boolean
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()

			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Return service.IsSessionExists(sessionID)

		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' Single-call pass-through. Like the batch getters that follow, it returns the server's result
	''' as is and lets exceptions reach the caller after Deinitialize.
	''' </summary>
	Public Function GetBatchType(ByVal batchTypeId As Integer) As BatchType
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Return service.GetBatchType(batchTypeId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function
	Private properStageTypes() As Integer = {150, 200, 300, 400, 500, 600, 700, 800, 900, 1000, 2000}
	Public Function GetDetailedBatch(ByVal batchId As Integer) As DetailedBatch
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Return service.GetDetailedBatch(batchId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	Public Function GetBatch(ByVal batchId As Integer) As Batch
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Return service.GetBatch(batchId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	Public Function GetBatchDocuments(ByVal batchId As Integer) As Document()
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Return service.GetDocuments(batchId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' Builds a new batch for the current session, project and user, and returns the id given by
	''' AddNewBatchExt. The batch name is the operator name plus the local time in the form
	''' "_yyyyMMdd_HHmmss". Its properties are created empty, one for each property definition of
	''' the batch type. Requires an open session and batchTypeId &gt;= 0.
	''' </summary>
	Public Function CreateBatch(ByVal batchTypeId As Integer) As Integer
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso batchTypeId >= 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()

			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			' Id 0 means the default batch type, which is not fetched from the server. If the
			' server returns no batch type or one with a different id, the default type is used instead.
			Dim batchTypeInfo As BatchType = If(batchTypeId = 0, Nothing, service.GetBatchType(batchTypeId))
			If batchTypeInfo Is Nothing OrElse batchTypeInfo.Id <> batchTypeId Then
				batchTypeId = 0
			End If

			Dim newBatch As New Batch()
			newBatch.BatchTypeId = batchTypeId
			Dim operatorName As String = UserProfile.CurrentUserName
			Dim userInfo As User = Nothing
			' When CurrentUserName is empty, the name is fetched from the server. If GetUser
			' returns False, or the user's Name is Nothing, operatorName stays empty and the batch
			' name is just the timestamp.
			If operatorName.Length = 0 Then
				If service.GetUser(UserProfile.CurrentUserId, userInfo) Then
					operatorName = If(userInfo.Name, "")
				End If
			End If
			' Drops a domain prefix up to the first backslash, so "DOMAIN\operator" becomes
			' "operator".
			Dim namePrefix As Integer = operatorName.IndexOf("\")
			operatorName = If(namePrefix >= 0, operatorName.Substring(namePrefix + 1), operatorName)
			newBatch.Name = operatorName & Date.Now.ToString("_yyyyMMdd_HHmmss")
			newBatch.Description = ""
			newBatch.Priority = 0
			' The default type has no property definitions. With a count of 0, New
			' RegistrationProperty(-1) {} creates an empty array and the loop body never runs.
			Dim propertyCount As Integer = If(batchTypeId = 0, 0, batchTypeInfo.PropertyDefsCount)
			newBatch.Properties = New RegistrationProperty(propertyCount - 1) {}
			For i As Integer = 0 To propertyCount - 1
				newBatch.Properties(i) = New RegistrationProperty()
				' Assumes PropertyDefs holds at least PropertyDefsCount entries.
				newBatch.Properties(i).Name = batchTypeInfo.PropertyDefs(i).Name
				newBatch.Properties(i).Value = ""
			Next
			newBatch.PropertiesCount = propertyCount

			Return service.AddNewBatchExt(UserProfile.CurrentSessionId, UserProfile.CurrentProjectId, newBatch, UserProfile.CurrentUserId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	Public Sub UpdateBatch(ByVal batch As Batch)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.UpdateBatch(UserProfile.CurrentSessionId, batch)

		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' Returns the server's answer unchanged; the current session is used implicitly, as in the
	''' batch and document methods around it.
	''' </summary>
	Public Function OpenBatch(ByVal batchId As Integer) As Boolean
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Return service.OpenBatch(UserProfile.CurrentSessionId, batchId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	Public Sub CloseBatch(ByVal batchId As Integer)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.CloseBatch(UserProfile.CurrentSessionId, batchId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	Public Sub ProcessBatch(ByVal batchId As Integer)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.ProcessBatch(UserProfile.CurrentSessionId, batchId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	Public Sub DeleteBatch(ByVal batchId As Integer)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.DeleteBatch(UserProfile.CurrentSessionId, batchId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	Public Sub DeleteDocument(ByVal batchId As Integer, ByVal docId As Integer)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.DeleteDocument(UserProfile.CurrentSessionId, batchId, docId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' Adds the bytes as a new document and then deletes any document that appeared in the batch
	''' meanwhile, other than the new one. Returns True with docId set, or False with the exception
	''' message. docId may already be set when a later step fails.
	''' </summary>
	Public Function AddImage(ByVal batchId As Integer, ByVal name As String, ByVal body() As Byte, ByRef docId As Integer, ByRef errorMessage As String) As Boolean
		docId = 0
		errorMessage = ""
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			' Snapshot of the ids present before the add; a Nothing result counts as an empty
			' batch.
			Dim docs As Document() = service.GetDocuments(batchId)
			Dim docsIds As New List(Of Integer)()
			If docs IsNot Nothing Then
				For Each doc As Document In docs
					docsIds.Add(doc.Id)
				Next
			End If

			Dim docEx As New DocumentEx()
			Dim imageFile As New File()
			imageFile.Name = name
			imageFile.Bytes = body
			docId = service.AddNewDocumentEx(UserProfile.CurrentSessionId, batchId, docEx, imageFile, False)
			docsIds.Add(docId)
			docs = service.GetDocuments(batchId)
			If docs IsNot Nothing Then
				For Each doc As Document In docs
					' For example, with ids {1, 2} before, new document 3, and {1, 2, 3, 4}
					' afterwards, document 4 is deleted.
					If Not docsIds.Contains(doc.Id) Then
						service.DeleteDocument(UserProfile.CurrentSessionId, batchId, doc.Id)
					End If
				Next
			End If
			Return True
		Catch ex As Exception
			errorMessage = ex.Message
			Return False
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' Requires an open session and no current task. Stores whatever task id the server returns for
	''' the current project and stage, then refreshes the displayed batch name.
	''' </summary>
	Public Sub GetTask(ByVal stage As Integer)
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso UserProfile.CurrentTaskId = 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			UserProfile.CurrentTaskId = service.GetTask(UserProfile.CurrentSessionId, UserProfile.CurrentProjectId, stage, False)
			UpdateCurrentTaskBatchName()
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	Public Sub GetTaskFromStage(ByVal stage As Integer)
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso UserProfile.CurrentTaskId = 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			' Upper bound 0 creates a one-element array, because the server call takes a list of
			' stage ids.
			Dim stages() As Integer = New Integer(0) {}
			stages(0) = stage
			UserProfile.CurrentTaskId = service.GetTaskByStageId(UserProfile.CurrentSessionId, UserProfile.CurrentProjectId, stages, False)
			UpdateCurrentTaskBatchName()
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' The profile changes only when the server reports the task opened; otherwise the current task
	''' and batch name stay as they were.
	''' </summary>
	Public Sub OpenTask(ByVal id As Integer)
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			If service.OpenTask(UserProfile.CurrentSessionId, id) Then
				UserProfile.CurrentTaskId = id
				UpdateCurrentTaskBatchName()
			End If
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' The task is closed to commitVerificationStage while the session is still open, and the
	''' session is closed afterwards. The ids are cleared step by step, so if CloseSession throws,
	''' CurrentTaskId is already 0 but CurrentSessionId is kept. The final call then clears the
	''' batch name without a server call, because the task id is 0.
	''' </summary>
	Public Sub CloseCurrentTask()
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso UserProfile.CurrentTaskId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.CloseTaskEx(UserProfile.CurrentSessionId, UserProfile.CurrentTaskId, commitVerificationStage)
			UserProfile.CurrentTaskId = 0
			service.CloseSession(UserProfile.CurrentSessionId)
			UserProfile.CurrentSessionId = 0
			UpdateCurrentTaskBatchName()
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' Same close sequence as CloseCurrentTask, but the task is handed to exception handling with
	''' the comment.
	''' </summary>
	Public Sub SendCurrentTaskToException(ByVal comment As String)
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso UserProfile.CurrentTaskId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.SendTaskToException(UserProfile.CurrentSessionId, UserProfile.CurrentTaskId, comment, False)
			UserProfile.CurrentTaskId = 0
			service.CloseSession(UserProfile.CurrentSessionId)
			UserProfile.CurrentSessionId = 0
			UpdateCurrentTaskBatchName()
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' Same close sequence, with the target stage chosen by the caller.
	''' </summary>
	Public Sub SendCurrentTaskToStage(ByVal stage As Integer)
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso UserProfile.CurrentTaskId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.CloseTaskEx(UserProfile.CurrentSessionId, UserProfile.CurrentTaskId, stage)
			UserProfile.CurrentTaskId = 0
			service.CloseSession(UserProfile.CurrentSessionId)
			UserProfile.CurrentSessionId = 0
			UpdateCurrentTaskBatchName()
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' Same close sequence, postponing the task with the comment.
	''' </summary>
	Public Sub PostponeCurrentTask(ByVal comment As String)
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso UserProfile.CurrentTaskId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.PostponeTask(UserProfile.CurrentSessionId, UserProfile.CurrentTaskId, comment)
			UserProfile.CurrentTaskId = 0
			service.CloseSession(UserProfile.CurrentSessionId)
			UserProfile.CurrentSessionId = 0
			UpdateCurrentTaskBatchName()
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub


	''' <summary>
	''' Same close sequence, cancelling the task.
	''' </summary>
	Public Sub RejectCurrentTask()
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso UserProfile.CurrentTaskId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.CancelTask(UserProfile.CurrentSessionId, UserProfile.CurrentTaskId)
			UserProfile.CurrentTaskId = 0
			service.CloseSession(UserProfile.CurrentSessionId)
			UserProfile.CurrentSessionId = 0
			UpdateCurrentTaskBatchName()
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' Needs only a current task; no session check is made.
	''' </summary>
	Public Function GetCurrentTaskComment() As String
		Tools.ArgumentAssert(UserProfile.CurrentTaskId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing

		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Return service.GetTaskInfo(UserProfile.CurrentTaskId).Comment
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' With no current task the name is cleared without contacting the server. Otherwise it becomes
	''' the batch name followed by the stage title in parentheses, for example "op_batch (Title)".
	''' </summary>
	Public Sub UpdateCurrentTaskBatchName()
		If UserProfile.CurrentTaskId = 0 Then
			UserProfile.CurrentBatchName = ""
			Return
		End If

		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Dim taskInfo As ApplicationServerApi.Task = service.GetTaskInfo(UserProfile.CurrentTaskId)
			UserProfile.CurrentBatchName = service.GetBatch(taskInfo.BatchId).Name & " (" & Tools.GetStageTitle(taskInfo.StageType) & ")"
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	Public Function GetBatchId() As Integer
		Tools.ArgumentAssert(UserProfile.CurrentTaskId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Return service.GetTaskInfo(UserProfile.CurrentTaskId).BatchId
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' Reads task details by explicit id and does not touch UserProfile.
	''' </summary>
	Public Function GetTaskInformation(ByVal taskId As Integer) As ApplicationServerApi.TaskExt
		Tools.ArgumentAssert(taskId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Return service.GetTaskInfoExt(taskId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' Opens a temporary front-office session to list the available tasks of the current project,
	''' and returns the id of the first task whose BatchId matches, or 0. The session is closed
	''' right after the list arrives, before the scan. Any failure returns 0.
	''' </summary>
	Public Function FindTaskId(ByVal batchId As Integer) As Integer
		Tools.ArgumentAssert(batchId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Dim sessionID As Integer = 0
			Try
				sessionID = service.OpenSessionEx(frontOfficeRoleType, frontOfficeStationType)
				Dim tasks As TaskListExt = service.GetAvailableTasksExt(sessionID, UserProfile.CurrentProjectId, 0, True)
				service.CloseSession(sessionID)
				If tasks Is Nothing OrElse tasks.Tasks Is Nothing Then
					Return 0
				End If
				For Each taskInfo As ApplicationServerApi.TaskExt In tasks.Tasks
					If taskInfo.BatchId = batchId Then
						Return taskInfo.Id
					End If
				Next
				Return 0
			Catch
				' Reached with a positive sessionID only if the failure came after OpenSessionEx;
				' this includes a failure of the first CloseSession, in which case the close is
				' attempted again.
				If sessionID > 0 Then
					service.CloseSession(sessionID)
				End If
				Return 0
			End Try
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' GetBatchId opens a second initializer nested inside this one.
	''' </summary>
	Public Function GetBatchTypeId() As Integer
		Tools.ArgumentAssert(UserProfile.CurrentTaskId > 0)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Return service.GetBatch(GetBatchId()).BatchTypeId
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' The server's result replaces the new list. If the call throws, the exception reaches the
	''' caller instead.
	''' </summary>
	Public Function GetTaskDocuments() As TaskDocumentList
		Tools.ArgumentAssert(UserProfile.CurrentTaskId > 0)
		Dim result As New TaskDocumentList()
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			result = service.GetTaskDocuments(UserProfile.CurrentTaskId)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
		Return result
	End Function

	''' <summary>
	''' Filters by stage type, whereas GetAvailableTasksByStageId below filters by a single stage id
	''' sent as a one-element array.
	''' </summary>
	Public Function GetAvailableTasks(ByVal stageType As Integer) As TaskList
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso UserProfile.CurrentProjectId > 0)
		Dim result As New TaskList()
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			result = service.GetAvailableTasks(UserProfile.CurrentSessionId, UserProfile.CurrentProjectId, stageType)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
		Return result
	End Function

	Public Function GetAvailableTasksByStageId(ByVal stage As Integer) As TaskList
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso UserProfile.CurrentProjectId > 0)
		Dim result As New TaskList()
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Dim stages() As Integer = New Integer(0) {}
			stages(0) = stage
			result = service.GetAvailableTasksByStageId(UserProfile.CurrentSessionId, UserProfile.CurrentProjectId, stages)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
		Return result
	End Function

	Public Function GetPostponedTasks(ByVal stageID As Integer) As TaskList
		Tools.ArgumentAssert(UserProfile.CurrentSessionId > 0 AndAlso UserProfile.CurrentProjectId > 0)
		Dim result As New TaskList()
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			result = service.GetPostponedTasks(UserProfile.CurrentSessionId, UserProfile.CurrentProjectId, stageID)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
		Return result
	End Function

	''' <summary>
	''' Settings are stored per user and project. Without a positive current user id, the server is
	''' not called and Nothing is returned.
	''' </summary>
	Public Function GetSettingValue(ByVal projId As Integer, ByVal key As String) As String
		Dim result As String = Nothing
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()

			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Dim userId As Integer = UserProfile.CurrentUserId
			If userId > 0 Then
				result = service.GetSettingValue(userId, projId, 0, key)
			End If
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try

		Return result
	End Function

	''' <summary>
	''' Without a positive current user id, the value is silently not stored.
	''' </summary>
	Public Sub SetSettingValue(ByVal projId As Integer, ByVal key As String, ByVal value As String)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()

			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Dim userId As Integer = UserProfile.CurrentUserId
			If userId > 0 Then
				service.SetSettingValue(userId, projId, 0, key, value)
			End If
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	''' <summary>
	''' Returns current user id
	''' </summary>
	''' <returns></returns>
	Public Function GetUserId() As Integer
		' Returns the id given by AddUserIfNotExist; zero, negative results and exceptions all
		' become 0.
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()

			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Try
				Dim userId As Integer = service.AddUserIfNotExist()
				Return If(userId > 0, userId, 0)
			Catch
				Return 0
			End Try
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' Returns True if session is open.
	''' If session does not exits the procedure clears UserProfile data.
	''' </summary>
	''' <returns>True if session is opened</returns>
	Public Function CheckUserId() As Boolean
		' OrElse skips the server call when no user id is stored. A stored id that differs from
		' the server's id clears the profile, and the result is read after that possible clear.
		If UserProfile.CurrentUserId <= 0 OrElse UserProfile.CurrentUserId <> GetUserId() Then
			UserProfile.ClearUserData()
		End If
		Return UserProfile.CurrentUserId > 0
	End Function

	''' <summary>
	''' A task counts as available only when it has at least one document. An initializer is created
	''' even for ids of zero or less, which return False straight away.
	''' </summary>
	Public Function IsTaskAvailable(ByVal taskId As Integer) As Boolean
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			If taskId <= 0 Then
				Return False
			End If
			Try
				Dim taskDocuments As TaskDocumentList = service.GetTaskDocuments(taskId)
				Return (taskDocuments.DocumentsCount > 0)
			Catch
				Return False
			End Try
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	''' <summary>
	''' User, project and the third argument are all 0 for this global setting; any failure returns
	''' an empty string.
	''' </summary>
	Public Function GetApplicationServerDatabaseGuid() As String
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Try
				Return service.GetSettingValue(0, 0, 0, Resources.NonLocalizedResources.DatabaseGuidParameter)
			Catch
				Return String.Empty
			End Try
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Function

	Public Sub AddExceptionToEventLog(ByVal [error] As Exception)

	End Sub
	''' <summary>
	''' Checks user authentication.
	''' </summary>
	''' <returns>true if user is authenticated.</returns>
	Public Function CheckAuth() As Boolean
		' The result of the setting query is discarded; the call only probes whether the service
		' accepts the current credentials. Any exception makes the method return False.
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			service.GetSettingValue(0, 0, 0, "DatabaseGUID")
			Return True
		Catch
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
		Return False
	End Function

	''' <summary>
	''' Tries to login to the service.
	''' </summary>
	''' <param name="ticket">SSO ticket.</param>
	''' <param name="login">User login.</param>
	''' <param name="password">User's password.</param>
	''' <param name="role">User's role.</param>
	''' <param name="errorMessageKey">Error message key if unable to login.</param>
	''' <returns>True if successful login.</returns>
	Public Function TryLogin(ByVal ticket As String, ByVal login As String, ByVal password As String, ByVal role As UserRole, ByRef errorMessageKey As String) As Boolean
		' Credentials and role are stored in UserProfile before the service is created. Any
		' exception falls through to the shared clear-and-return-False at the end, leaving
		' errorMessageKey empty.
		errorMessageKey = String.Empty

		Try
			UserProfile.SetUserAuth(ticket, login, password)
			UserProfile.CurrentUserRole = role
			Dim webServiceInit As WebServiceInitializer = Nothing
			Try
				webServiceInit = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service

				setUserIdAndFullName(service)

				' When EnableCustomization is "True" in any letter case, the project check is
				' skipped; setUserIdAndFullName fills StationsAvailable instead.
				If Not [String].Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
					' The role enum is passed as the integer operator type.
					Dim projectsInfo As ApplicationServerApi.Project() = service.GetProjectsForUser(UserProfile.CurrentUserId, CInt(UserProfile.CurrentUserRole))
					If projectsInfo Is Nothing OrElse projectsInfo.Length = 0 Then
						errorMessageKey = "NoAvailableProjects"
						UserProfile.ClearUserData()
						Return False
					End If
				End If

				Return True
			Finally
				WebServiceInitializer.Deinitialize(webServiceInit)
			End Try
		Catch
		End Try

		UserProfile.ClearUserData()
		Return False
	End Function

	''' <summary>
	''' Stores the server's user id and a display name in UserProfile. When customization is
	''' enabled, it also records which station kinds the user has projects for.
	''' </summary>
	Private Sub setUserIdAndFullName(ByVal service As WelleLiaWebServiceApiVersion2)
		Dim userId As Integer = service.AddUserIfNotExist()
		UserProfile.CurrentUserId = userId

		Dim fullName As String = [String].Empty
		Dim userName As String = [String].Empty
		Dim userInfo As User = Nothing
		Try
			If service.GetUser(userId, userInfo) Then
				' FullName is used only when it differs from Name; otherwise the display name
				' falls back to the login name.
				If userInfo.FullName <> userInfo.Name Then
					fullName = userInfo.FullName
				End If
				userName = userInfo.Name
			End If
		Catch
		End Try

		' Custom authentication counts only when a ticket or password was supplied and
		' UseCustomAuthentication is "True" in any letter case.
		Dim isCustomAuth As Boolean = (UserProfile.AuthTicket.Length > 0 OrElse UserProfile.CurrentUserPass.Length > 0) AndAlso Boolean.TrueString.Equals(ConfigurationManager.AppSettings("UseCustomAuthentication"), StringComparison.OrdinalIgnoreCase)
		Dim slashIndex As Integer
		If String.IsNullOrEmpty(fullName) Then
			If [String].IsNullOrEmpty(userName) Then
				userName = UserProfile.CurrentUserName
			End If
			slashIndex = userName.IndexOf("\"c)
			' Strips the domain only for non-custom logins and only when the backslash is not the
			' last character. "DOMAIN\op" becomes "op", "DOMAIN\" stays unchanged, and custom-auth
			' names are kept whole.
			If slashIndex <> -1 AndAlso slashIndex < (userName.Length - 1) AndAlso Not isCustomAuth Then
				userName = userName.Substring(slashIndex + 1)
			End If
			UserProfile.UserFullName = userName
		Else
			UserProfile.UserFullName = fullName
		End If

		If Not [String].Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
			Return
		End If

		Dim allStationsAvailable As Boolean = False
		Try
			Dim projects As ApplicationServerApi.Project() = service.GetProjectsForUser(userId, 10)
			allStationsAvailable = projects IsNot Nothing AndAlso projects.Length > 0
		Catch
			allStationsAvailable = False
		End Try

		' Projects for operator type 10 set all four flags at once without further queries.
		If allStationsAvailable Then
			UserProfile.StationsAvailable = "1_1_1_1"
			' no need to check others
			Return
		End If

		Dim flexiControlStation As Boolean = False
		Try
			Dim projects As ApplicationServerApi.Project() = service.GetProjectsForUser(userId, 1)
			flexiControlStation = projects IsNot Nothing AndAlso projects.Length > 0
		Catch
			flexiControlStation = False
		End Try

		Dim flexiLayoutStation As Boolean = False
		Try
			Dim projects As ApplicationServerApi.Project() = service.GetProjectsForUser(userId, 2)
			flexiLayoutStation = projects IsNot Nothing AndAlso projects.Length > 0
		Catch
			flexiLayoutStation = False
		End Try

		Dim flexiLearnStation As Boolean = False
		Try
			Dim projects As ApplicationServerApi.Project() = service.GetProjectsForUser(userId, 3)
			flexiLearnStation = projects IsNot Nothing AndAlso projects.Length > 0
		Catch
			flexiLearnStation = False
		End Try
		' The learn flag is also set by projects for operator type 6, which is queried only when
		' type 3 found none.
		If Not flexiLearnStation Then
			Try
				Dim projects As ApplicationServerApi.Project() = service.GetProjectsForUser(userId, 6)
				flexiLearnStation = projects IsNot Nothing AndAlso projects.Length > 0
			Catch
				flexiLearnStation = False
			End Try
		End If

		Dim webOfficeStation As Boolean = False
		Try
			Dim projects As ApplicationServerApi.Project() = service.GetProjectsForUser(userId, frontOfficeRoleType)
			webOfficeStation = projects IsNot Nothing AndAlso projects.Length > 0
		Catch
			webOfficeStation = False
		End Try

		' Four flags joined by underscores, in the order control, layout, learn, web office. For
		' example, control and web office alone give "1_0_0_1".
		UserProfile.StationsAvailable = (If(flexiControlStation, "1", "0")) & "_" & (If(flexiLayoutStation, "1", "0")) & "_" & (If(flexiLearnStation, "1", "0")) & "_" & (If(webOfficeStation, "1", "0"))
	End Sub

	''' <summary>
	''' Appends "batchID;batchStage" to the user's FrontOfficeBatchStages setting for the current
	''' project. For example, "12;300" plus batch 15 at stage 400 becomes "12;300;15;400"; the pairs
	''' are flat, so readers must take values two at a time.
	''' </summary>
	Public Sub AddBatchStage(ByVal batchID As Integer, ByVal batchStage As Integer)
		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service
			Dim settingValue As String = service.GetSettingValue(UserProfile.CurrentUserId, UserProfile.CurrentProjectId, 0, "FrontOfficeBatchStages")
			Dim settingToAdd As String = batchID.ToString() & ";" & batchStage.ToString()
			settingValue = If(String.IsNullOrEmpty(settingValue), settingToAdd, settingValue & ";" & settingToAdd)
			service.SetSettingValue(UserProfile.CurrentUserId, UserProfile.CurrentProjectId, 0, "FrontOfficeBatchStages", settingValue)
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

	Public Sub TryCloseLastOpenedSession()
		Dim needTo As Boolean = False

		' A missing setting becomes "false", and text that does not parse leaves needTo False, so
		' the method acts only on an explicit "true".
		Boolean.TryParse(If(System.Configuration.ConfigurationManager.AppSettings("CloseLastOpenedSessionOnPageLoad"), "false"), needTo)

		If Not needTo Then
			Return
		End If

		Dim webServiceInit As WebServiceInitializer = Nothing
		Try
			webServiceInit = WebServiceInitializer.CreateInitializer()
			Dim service As WelleLiaWebServiceApiVersion2 = webServiceInit.Service

			Dim lastOpenedSessionIDText = service.GetSettingValue(UserProfile.CurrentUserId, UserProfile.CurrentProjectId, 0, "FrontOfficeLastOpenedSessionID")
			Dim lastOpenedSessionID As Integer = 0
			' A missing or non-numeric stored value parses to 0, so nothing is closed.
			Integer.TryParse(If(lastOpenedSessionIDText, ""), lastOpenedSessionID)
			If lastOpenedSessionID > 0 AndAlso service.IsSessionExists(lastOpenedSessionID) Then
				service.CloseSession(lastOpenedSessionID)
			End If
			' The stored id is cleared whether or not a session was closed.
			service.SetSettingValue(UserProfile.CurrentUserId, UserProfile.CurrentProjectId, 0, "FrontOfficeLastOpenedSessionID", "")
		Finally
			WebServiceInitializer.Deinitialize(webServiceInit)
		End Try
	End Sub

End Module
End Namespace
