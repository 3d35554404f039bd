' Wraps calls to the application server web service for the web verification station: user
' settings, login, project and role lookup, sessions, tasks, batches, tickets, and Windows event
' log tracing. Each public method creates its own WebServiceInitializer, works through its Service
' proxy, and calls Deinitialize in a Finally block. Methods share the per-user state kept in
' UserProfile (UserId, SessionId, TaskId, BatchId, TicketId, ProjectProperties, UserRole). Most of
' them log any exception and return an empty, False, zero or Nothing result instead of throwing.
' The expected order is TryLogin, then TryOpenSessionAndProject once a project and role are set,
' then TryOpenTask, then CloseTask, CancelTask or SendTaskToExceptions, then
' CloseSessionAndProject.
Imports Torlatix.WelleLia.WebStations.ApplicationServerApi
Imports System.Configuration
Imports Torlatix.WelleLia.WebStations.DataVerification.Resources
Imports Microsoft.Win32

Namespace DataVerification
	Public Module WebServiceWrapper
		Public Const WinAuthUserName As String = "system{/*WinAuthUserName*/}metsys"

		''' <summary>
		''' Setting key that holds the last session id opened for a user and project. OpenSession
		''' and tryOpenSession write it, and TryCloseLastOpenedSession reads it and then blanks it.
		''' </summary>
		Private Const DataVerificationLastOpenedSessionIDStr As String = "DataVerificationLastOpenedSessionID"

		''' <summary>
		''' Caches the logging switch for the whole process, because a Module field is shared;
		''' Nothing means the registry has not been read yet.
		''' </summary>
		Private _isLoggingEnabled As Boolean?

#Region "Common"

		''' <summary>
		''' Reads a per-user setting (project and the third argument both 0) and decodes it with
		''' UserProfile.DecodeString, which mirrors the encoding done in SetUserString. With no
		''' logged-in user it never calls the service, and any failure also returns an empty string,
		''' so callers cannot tell a missing value from an error.
		''' </summary>
		Public Function GetUserString(key As String) As String
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service = Initializer.Service
				Dim userId = UserProfile.UserId
				' VB's If operator evaluates only the chosen branch, so the service call happens
				' only when userId is positive.
				Dim result As String = If(userId > 0, UserProfile.DecodeString(service.GetSettingValue(userId, 0, 0, key)), String.Empty)
				' The event id is the user id, and the decoded value is written into the log text.
				AddMessageToEventLog("WebServiceWrapper.GetUserString" + System.Environment.NewLine + "User: " + UserProfile.Login + System.Environment.NewLine + "UserId: " + CStr(userId) + System.Environment.NewLine + "Key: " + key + System.Environment.NewLine + "Value: " + result, EventLogMessageType.GetSetting, userId)
				Return result
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return String.Empty
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>
		''' Reads a global setting (user, project and third argument all 0) and returns the raw
		''' value without decoding it, unlike GetUserString; it writes no log entry on success.
		''' </summary>
		Public Function GetApplicationServerDatabaseGuid() As String
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service = Initializer.Service
				Return service.GetSettingValue(0, 0, 0, NonLocalizedResources.DatabaseGuidParameter)
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return String.Empty
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>
		''' Unlike GetUserString, this does not check UserId before calling the service. The stored
		''' value is encoded, while the log entry shows the value as passed in.
		''' </summary>
		Public Sub SetUserString(key As String, value As String)
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service = Initializer.Service
				Dim userId = UserProfile.UserId
				service.SetSettingValue(userId, 0, 0, key, UserProfile.EncodeString(value))
				AddMessageToEventLog("WebServiceWrapper.SetUserString" + System.Environment.NewLine + "User: " + UserProfile.Login + System.Environment.NewLine + "UserId: " + CStr(userId) + System.Environment.NewLine + "Key: " + key + System.Environment.NewLine + "Value: " + value, EventLogMessageType.SetSetting, userId)
			Catch ex As Exception
				AddExceptionToEventLog(ex)
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Sub

		''' <summary>
		''' GetUser returns a success flag and fills user through its ByRef argument, so FullName is
		''' read only when that call reports success; otherwise the result stays empty.
		''' </summary>
		Public Function GetFullName() As String
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service = Initializer.Service()
				Dim userId = UserProfile.UserId
				Dim result As String = String.Empty
				Dim user As User = Nothing
				If userId > 0 AndAlso service.GetUser(userId, user) Then
					result = user.FullName
				End If
				AddMessageToEventLog("WebServiceWrapper.GetFullName" + System.Environment.NewLine + "User: " + UserProfile.Login + System.Environment.NewLine + "UserId: " + userId.ToString() + System.Environment.NewLine + "FullName: " + result, EventLogMessageType.GetUserFullName, userId)
				Return result
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return String.Empty
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>
		''' Returns the projects where the current user holds at least one usable verification role,
		''' as ProjectProperties. New ProjectProperties(-1) {} is a zero-length array, which is what
		''' callers get when there is no user, no matching project, or a failure.
		''' </summary>
		Public Function GetAvailableProjects() As ProjectProperties()
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service = Initializer.Service()
				Dim userId = UserProfile.UserId
				Dim projects As ProjectProperties() = New ProjectProperties(-1) {}
				If userId > 0 Then
					Dim userProjects As Project() = getVerificationProjectsForUser(service)
					If userProjects IsNot Nothing AndAlso userProjects.Length > 0 Then
						projects = New ProjectProperties(userProjects.Length - 1) {}
						For i As Integer = 0 To userProjects.Length - 1
							projects(i) = New ProjectProperties(userProjects(i).Guid, userProjects(i).Id, userProjects(i).Name, userProjects(i).IsTestProject)
						Next
					End If
				End If
				' The event id here is the number of projects found, not the user id.
				AddMessageToEventLog("WebServiceWrapper.GetAvailableProjects" + System.Environment.NewLine + "User: " + UserProfile.Login + System.Environment.NewLine + "UserId: " + userId.ToString() + System.Environment.NewLine + "AvailableProjectCount: " + projects.Length.ToString(), EventLogMessageType.GetProjects, projects.Length)
				Return projects
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return New ProjectProperties(-1) {}
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>
		''' Fetches the user's projects with -1 as the second argument and keeps the ones that pass
		''' hasAnyVerificationRoleForProject. Each project costs two more service calls (GetRoles
		''' and GetUserRoles), so the time grows with the number of projects.
		''' </summary>
		Private Function getVerificationProjectsForUser(service As WelleLiaWebServiceApiVersion2) As Project()
			Dim allProjects = service.GetProjectsForUser(UserProfile.UserId, -1)
			Dim result As New List(Of Project)()
			If allProjects IsNot Nothing Then
				For Each userProject In allProjects
					If hasAnyVerificationRoleForProject(userProject.Id, service) Then
						result.Add(userProject)
					End If
				Next
			End If
			Return result.ToArray()
		End Function

		''' <summary>
		''' Stops at the first role that qualifies; an empty role array gives False.
		''' </summary>
		Private Function hasAnyVerificationRoleForProject(projectId As Integer, service As WelleLiaWebServiceApiVersion2) As Boolean
			For Each role As RoleProperties In getRolesForProject(projectId, service)
				If isRoleForVerification(role) Then
					Return True
				End If
			Next
			Return False
		End Function

		''' <summary>
		''' Builds the project roles the caller holds. User role ids are compared with each role's
		''' Type value, and holding the Administrator value grants every role in the project.
		''' Example: user ids {Operator} against project roles {Operator, Expert} gives only
		''' Operator, while {Administrator} gives both. A Nothing or empty list on either side
		''' returns an empty array.
		''' </summary>
		Private Function getRolesForProject(projectId As Integer, service As WelleLiaWebServiceApiVersion2) As RoleProperties()
			Dim allRoles As Role() = service.GetRoles(projectId)
			Dim userRoleIds As Integer() = service.GetUserRoles(projectId)

			If allRoles Is Nothing OrElse allRoles.Length = 0 OrElse userRoleIds Is Nothing OrElse userRoleIds.Length = 0 Then
				Return New RoleProperties(-1) {}
			End If

			Dim roles = New List(Of RoleProperties)()

			For Each projectRole As Role In allRoles
				' The Administrator test does not depend on projectRole, so it gives the same
				' answer on every pass.
				If Array.IndexOf(userRoleIds, CInt(RoleType.Administrator)) >= 0 OrElse Array.IndexOf(userRoleIds, projectRole.Type) >= 0 Then
					roles.Add(New RoleProperties(projectRole.Type, projectRole.Name, projectRole.Attributes))
				End If
			Next
			Return roles.ToArray()
		End Function

		''' <summary>
		''' Rejects a role if it carries any of the three flags, since HasAnyPermission is given the
		''' OR of all three. Otherwise Operator, Expert and CustomOperator qualify, and any other
		''' type qualifies only when its value is at least CustomRoleBase.
		''' </summary>
		Private Function isRoleForVerification(role As RoleProperties) As Boolean
			If role.HasAnyPermission(RolePermissions.IsHidden Or RolePermissions.IsDisabled Or RolePermissions.AccessToOwnBatchesOnly) Then
				Return False
			End If
			Return role.Type = RoleType.Operator OrElse role.Type = RoleType.Expert OrElse role.Type = RoleType.CustomOperator OrElse role.Type >= RoleType.CustomRoleBase
		End Function

		''' <summary>
		''' Applies the same role filter used for project discovery, so the roles offered here match
		''' the projects GetAvailableProjects listed. It writes no log entry on success.
		''' </summary>
		Public Function GetUserVerificationRolesForProject(projectId As Integer) As RoleProperties()
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service = Initializer.Service()
				Dim result As New List(Of RoleProperties)()

				Dim roles As RoleProperties() = getRolesForProject(projectId, service)
				For Each role As RoleProperties In roles
					If isRoleForVerification(role) Then
						result.Add(role)
					End If
				Next

				Return result.ToArray()
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return New RoleProperties(-1) {}
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>
		''' A projectId of zero or less returns an empty list without creating a service. This
		''' method has no Catch, so service errors reach the caller, although the initializer is
		''' still released in Finally.
		''' </summary>
		Public Function GetAvailableBatchTypes(projectId As Integer, operatorType As Integer) As List(Of BatchType)
			Dim result As New List(Of BatchType)()
			If projectId <= 0 Then
				Return result
			End If
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				Dim batchTypeIds As BatchTypeIdentity() = service.GetAllowedBatchTypes(UserProfile.UserId, operatorType, projectId)
				If batchTypeIds Is Nothing Then
					Return result
				End If
				For Each id As BatchTypeIdentity In batchTypeIds
					' Id 0 is not fetched from the server; it becomes a local placeholder named
					' with the DefaultBatchType resource.
					Dim batchType As BatchType = If(id.Id = 0, New BatchType(), service.GetBatchType(id.Id))
					If id.Id = 0 Then
						batchType.Id = 0
						batchType.Name = GlobalResources.DefaultBatchType
					End If

					' Entries that GetBatchType returns as Nothing are skipped.
					If batchType IsNot Nothing Then
						result.Add(batchType)
					End If
				Next
				' A synthetic entry with Id -1 is put first only when at least one type was found.
				' Example: server ids {0, 7} give [-1 any, 0 default, 7], and no ids give an empty
				' list with no -1 entry.
				If result.Count > 0 Then
					Dim allBatchTypes = New BatchType()
					allBatchTypes.Id = -1
					allBatchTypes.Name = GlobalResources.AnyBatchType
					result.Insert(0, allBatchTypes)
				End If
				Return result
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

#End Region

#Region "Session"

		''' <summary>Checks that the current session exists.</summary>
		Public Function IsCurrentSessionValid() As Boolean
			' A SessionId of zero or less short-circuits AndAlso, so the server is asked only
			' about positive ids. The event id is 1 or 0 to record the result.
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service
				Dim sessionId As Integer = UserProfile.SessionId
				Dim result As Boolean = sessionId > 0 AndAlso service.IsSessionExists(sessionId)
				AddMessageToEventLog("WebServiceWrapper.IsCurrentSessionValid" + System.Environment.NewLine + "User: " + UserProfile.Login + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "Result: " + CStr(result), EventLogMessageType.HasSession, If(result, 1, 0))
				Return result
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return False
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>Opens session and project or leave as is.</summary>
		Public Function TryOpenSessionAndProject() As Boolean
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()

				' Reuses the stored session if the server still knows it, and opens a new one
				' otherwise. UserProfile.UserRole must be set, because both helpers read its Type;
				' if it is Nothing, the call ends in the Catch and the result is False.
				Dim sessionId As Integer = tryOpenSession(service)
				If sessionId <= 0 Then
					Return False
				End If

				' True only when the session is positive, the selected project is not empty, and
				' the server grants rights for the current role on that project.
				Return checkAccessToProject(service)
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return False
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		Public Sub CloseSession()
			' SessionId is reset only when the overload reports success, so after a failure the
			' old id is kept and a later call can try again.
			If CloseSession(UserProfile.SessionId) Then
				UserProfile.SessionId = 0
			End If
		End Sub

		''' <summary>
		''' Returns True even when the id is zero or less or the session no longer exists, because
		''' nothing then needs closing. It returns False only when a service call threw.
		''' </summary>
		Public Function CloseSession(sessionId As Integer) As Boolean
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				If sessionId > 0 AndAlso service.IsSessionExists(sessionId) Then
					service.CloseSession(sessionId)
				End If
				AddMessageToEventLog("WebServiceWrapper.CloseSession" + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.CloseSession, sessionId)
				Return True
			Catch ex As Exception
				AddExceptionToEventLog(ex)
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
			Return False
		End Function

		Public Sub CloseSessionAndProject()
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				' Task fields are cleared before any server call, so they are already reset even
				' if CloseSession throws. SessionId is reset only after the close succeeds.
				clearCurrentTask()
				Dim sessionId As Integer = UserProfile.SessionId
				If sessionId > 0 Then
					service.CloseSession(sessionId)
				End If
				AddMessageToEventLog("WebServiceWrapper.CloseSessionAndProject : CloseSession" + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.CloseSession, sessionId)
				UserProfile.SessionId = 0
			Catch ex As Exception
				AddExceptionToEventLog(ex)
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Sub

#End Region

#Region "Tasks"

		''' <summary>
		''' Counts the tasks on the verification stages of the current project and batch type whose
		''' status is TaskIsActive. Returns 0 without service calls when there is no session or
		''' project, and 0 on any error.
		''' </summary>
		Public Function GetTaskCount() As Integer
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				Dim sessionId As Integer = UserProfile.SessionId
				Dim projectId As Integer = UserProfile.ProjectProperties.Id
				Dim result = 0
				If sessionId > 0 AndAlso projectId > 0 Then
					Dim stages As ProcessingStage() = service.GetProcessingStages(projectId, UserProfile.BatchTypeId, CInt(StageType.Verification), Nothing)
					' New Integer(n - 1) {} gives n slots; for example, 3 stages give indices 0 to
					' 2, and 0 stages give an empty array.
					Dim stageIds As Integer() = New Integer(stages.Length - 1) {}
					For i As Integer = 0 To stageIds.Length - 1
						stageIds(i) = stages(i).Id
					Next
					Dim taskList As TaskList = service.GetAvailableTasksByStageId(sessionId, projectId, stageIds)

					If taskList IsNot Nothing AndAlso taskList.Tasks IsNot Nothing AndAlso taskList.Tasks.Length > 0 Then
						For i As Integer = 0 To taskList.Tasks.Length - 1
							If taskList.Tasks(i).Status = CUInt(TaskStatus.TaskIsActive) Then
								result += 1
							End If
						Next
					End If
				End If
				AddMessageToEventLog("WebServiceWrapper.GetTaskCount" + System.Environment.NewLine + "Count: " + result.ToString() + System.Environment.NewLine + "ProjectId: " + projectId.ToString() + System.Environment.NewLine + "SessionId: " + sessionId.ToString() + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.GetTaskCount, result)
				Return result
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return 0
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>
		''' The initializer is created before the id check, so an invalid id still creates and
		''' releases one. Ids of zero or less return Nothing.
		''' </summary>
		Public Function GetTaskInfo(taskId As Integer) As Task
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				If taskId <= 0 Then
					Return Nothing
				End If
				Dim taskInfo As Task = service.GetTaskInfo(taskId)
				' The log line reads taskInfo.StageType, so a Nothing result from the service ends
				' in the Catch, and the caller still gets Nothing.
				AddMessageToEventLog("WebServiceWrapper.GetTaskInfo" + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "StageType: " + taskInfo.StageType.ToString() + System.Environment.NewLine + "SessionId: " + UserProfile.SessionId.ToString() + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.HasTask, taskId)
				Return taskInfo
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return Nothing
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>
		''' A task counts as available when the server returns a task object with a positive Id;
		''' status and session are not checked.
		''' </summary>
		Public Function IsTaskAvailable(taskId As Integer) As Boolean
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				Dim result As Boolean = False

				If taskId > 0 Then
					Dim taskInfo As Task = service.GetTaskInfo(taskId)
					result = taskInfo IsNot Nothing AndAlso taskInfo.Id > 0
				End If
				AddMessageToEventLog("WebServiceWrapper.IsTaskAvailable" + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "Result: " + result.ToString() + System.Environment.NewLine + "SessionId: " + UserProfile.SessionId.ToString() + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.IsTaskAvailable, If(result, 1, 0))
				Return result
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return False
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>Opens task which is selected as active in session or find new.</summary>
		Public Function TryOpenTask(ByRef message As String) As Boolean
			' The message is cleared first, so callers see text only when the ticket step fails;
			' other failures return False with an empty message.
			message = String.Empty
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()

				' A fresh ticket is required before any task is opened. tryGetTicket releases any
				' ticket already held, so only one ticket is held at a time.
				If Not tryGetTicket(service) Then
					message = GlobalResources.ProtectionError
					Return False
				End If

				' First tries to resume the task already stored in UserProfile; only if that fails
				' does it ask the server for the next non-empty task.
				If tryOpenCurrentTask(service) Then
					Return True
				End If

				Return tryOpenFirstNonEmptyTask(service)
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				' Clears task fields so later calls do not act on a task that was only partly
				' opened.
				clearCurrentTask()
				Return False
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>
		''' The order is: close the task's batch, finish the task with TaskCompletedSuccessfully,
		''' release the ticket, then clear local task state. The task id comes from
		''' UserProfile.GetServerTaskId, while CancelTask and SendTaskToExceptions read
		''' UserProfile.TaskId.
		''' </summary>
		Public Sub CloseTask()
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				Dim sessionId As Integer = UserProfile.SessionId
				Dim taskId As Integer = UserProfile.GetServerTaskId()
				If sessionId > 0 AndAlso taskId > 0 Then
					closeBatchForTask(service, sessionId, taskId)
					service.CloseTaskEx(sessionId, taskId, CInt(TaskStatus.TaskCompletedSuccessfully))
					releaseCurrentTicket(service)
				End If
				AddMessageToEventLog("WebServiceWrapper.CloseTask" + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.CloseTask, taskId)
				' Local task fields are cleared on both the success path and the error path.
				clearCurrentTask()
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				clearCurrentTask()
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Sub

		''' <summary>
		''' Follows the same close-batch, server-call, release-ticket, clear sequence as CloseTask,
		''' but the server call is CancelTask.
		''' </summary>
		Public Sub CancelTask()
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				Dim sessionId As Integer = UserProfile.SessionId
				Dim taskId As Integer = UserProfile.TaskId
				If sessionId > 0 AndAlso taskId > 0 Then
					closeBatchForTask(service, sessionId, taskId)
					service.CancelTask(sessionId, taskId)
					releaseCurrentTicket(service)
				End If
				AddMessageToEventLog("WebServiceWrapper.CancelTask" + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.CancelTask, taskId)
				clearCurrentTask()
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				clearCurrentTask()
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Sub

		Public Sub SendTaskToExceptions(comment As String, shouldPostprocess As Boolean)
			' This check runs outside the Try, so anything it raises reaches the caller without
			' being logged and without clearing task state.
			Assertions.ArgumentValid(Not String.IsNullOrEmpty(comment))
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				Dim sessionId As Integer = UserProfile.SessionId
				Dim taskId As Integer = UserProfile.TaskId
				If sessionId > 0 AndAlso taskId > 0 Then
					closeBatchForTask(service, sessionId, taskId)
					' Uses the same close-batch-first sequence as CloseTask; shouldPostprocess is
					' passed through to the server unchanged.
					service.SendTaskToException(sessionId, taskId, comment, shouldPostprocess)
					releaseCurrentTicket(service)
				End If
				AddMessageToEventLog("WebServiceWrapper.SendTaskToExceptions" + System.Environment.NewLine + "TaskId: " + taskId.ToString() + System.Environment.NewLine + "SessionId: " + sessionId.ToString() + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.SendTaskToExceptions, taskId)
				clearCurrentTask()
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				clearCurrentTask()
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Sub

#End Region

#Region "User"

		''' <summary>
		''' Uses a cheap global setting read as a connectivity and credentials probe; the value is
		''' discarded, and any exception turns into False.
		''' </summary>
		Public Function CheckAuth() As Boolean
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				service.GetSettingValue(0, 0, 0, "DatabaseGUID")
				Return True
			Catch ex As Exception
				AddExceptionToEventLog(ex)
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
			Return False
		End Function

		Public Function TryLogin(ticket As String, login As String, password As String, ByRef errorMessageKey As String) As Boolean
			errorMessageKey = String.Empty
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				' Credentials go into UserProfile before the initializer is created. Every failure
				' path calls ClearUserData so a rejected login leaves no partial state.
				UserProfile.SetUserAuth(ticket, login, password)
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service
				setUserIdAndFullName(service)

				' When EnableCustomization is not "true" (case-insensitive; a missing key counts
				' as false), login also requires at least one project. errorMessageKey receives a
				' resource key, not display text.
				If Not String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
					Dim allProjects As Project() = service.GetProjectsForUser(UserProfile.UserId, -1)
					If allProjects Is Nothing OrElse allProjects.Length = 0 Then
						errorMessageKey = "NoAvailableProjects"
						UserProfile.ClearUserData()
						Return False
					End If
				End If
				AddMessageToEventLog("WebServiceWrapper.TryLogin" + System.Environment.NewLine + "User: " + UserProfile.Login + System.Environment.NewLine + "UserId: " + UserProfile.UserId.ToString() + System.Environment.NewLine + "FullName: " + UserProfile.FullName, EventLogMessageType.TryLogin, UserProfile.UserId)
				Return True
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				UserProfile.ClearUserData()
				Return False
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		Private Sub setUserIdAndFullName(service As WelleLiaWebServiceApiVersion2)
			' AddUserIfNotExist returns the server id for the current identity, and OperationValid
			' requires it to be positive before it is stored.
			Dim userId = service.AddUserIfNotExist()
			Assertions.OperationValid(userId > 0)
			UserProfile.UserId = userId
			Dim userFullName As String = String.Empty
			Dim login As String = String.Empty
			' Any failure to read the user record is swallowed, which leaves both names empty so
			' the login stored in UserProfile is used below.
			Try
				Dim user As User = Nothing
				If service.GetUser(userId, user) Then
					' The server's FullName is used only when it differs from the account name;
					' otherwise a name is derived from the login.
					If user.FullName <> user.Name Then
						userFullName = user.FullName
					End If
					login = user.Name
				End If
			Catch
			End Try
			' Custom authentication means a ticket or password is present and the
			' UseCustomAuthentication setting is "true".
			Dim usingCustomAuthentication As Boolean = (UserProfile.AuthTicket.Length > 0 OrElse UserProfile.Password.Length > 0) AndAlso Boolean.TrueString.Equals(ConfigurationManager.AppSettings("UseCustomAuthentication"), StringComparison.OrdinalIgnoreCase)
			If String.IsNullOrEmpty(userFullName) Then
				If String.IsNullOrEmpty(login) Then
					login = UserProfile.Login
				End If

				Dim slashIndex = login.IndexOf("\"c)
				If slashIndex <> -1 AndAlso slashIndex < login.Length - 1 AndAlso Not usingCustomAuthentication Then
					userFullName = login.Substring(slashIndex + 1)
				Else
					userFullName = login
				End If
				UserProfile.FullName = userFullName
			Else
				UserProfile.FullName = userFullName
			End If

			' The station flags below are computed only when customization is enabled.
			If Not String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
				Return
			End If
			Dim isVerificationAvailable As Boolean = False
			Dim p As Project() = Nothing
			Try
				' Being an administrator in any project enables all four stations and skips the
				' remaining role queries.
				p = service.GetProjectsForUser(userId, CInt(RoleType.Administrator))

				isVerificationAvailable = p IsNot Nothing AndAlso p.Length > 0
			Catch ex As Exception
				'if user doesn't have project when exception occurs
				isVerificationAvailable = False
				AddExceptionToEventLog(ex)
			End Try
			If isVerificationAvailable Then
				UserProfile.StationsAvailable = "1_1_1_1"
				Return
			End If
			Dim isScanPrepAvailable As Boolean = False
			Dim p1 As Project() = Nothing
			Try
				' Each role query has its own Try, so one failure clears only its own flag and is
				' logged.
				p1 = service.GetProjectsForUser(userId, CInt(RoleType.ScanPrep))
				isScanPrepAvailable = (p1 IsNot Nothing AndAlso p1.Length > 0)
			Catch ex As Exception
				isScanPrepAvailable = False
				AddExceptionToEventLog(ex)
			End Try
			Dim isDAVAvailable As Boolean = False
			Dim p2 As Project() = Nothing
			Try
				p2 = service.GetProjectsForUser(userId, CInt(RoleType.Operator))
				isDAVAvailable = (p2 IsNot Nothing AndAlso p2.Length > 0)
			Catch ex As Exception
				isDAVAvailable = False
				AddExceptionToEventLog(ex)
			End Try
			Dim isDVAvailable As Boolean = False
			Dim p3 As Project() = Nothing
			Try
				p3 = service.GetProjectsForUser(userId, CInt(RoleType.Expert))
				isDVAvailable = (p3 IsNot Nothing AndAlso p3.Length > 0)
			Catch ex As Exception
				isDVAvailable = False
				AddExceptionToEventLog(ex)
			End Try
			' The third flag is set by either the Expert or the CustomOperator role; the second
			' query runs only when Expert gave nothing.
			If Not isDVAvailable Then
				Dim p4 As Project() = Nothing
				Try
					p4 = service.GetProjectsForUser(userId, CInt(RoleType.CustomOperator))
					isDVAvailable = (p4 IsNot Nothing AndAlso p4.Length > 0)
				Catch ex As Exception
					isDVAvailable = False
					AddExceptionToEventLog(ex)
				End Try
			End If
			Dim isPAAvailable As Boolean = False
			Dim p5 As Project() = Nothing
			Try
				p5 = service.GetProjectsForUser(userId, CInt(RoleType.Authentication))
				isPAAvailable = (p5 IsNot Nothing AndAlso p5.Length > 0)
			Catch ex As Exception
				isPAAvailable = False
				AddExceptionToEventLog(ex)
			End Try

			' The flags are written in the order ScanPrep, Operator, Expert/CustomOperator,
			' Authentication. Example: only Operator and CustomOperator projects gives "0_1_1_0".
			UserProfile.StationsAvailable = If(isScanPrepAvailable, "1", "0") & "_" & If(isDAVAvailable, "1", "0") & "_" & If(isDVAvailable, "1", "0") & "_" & If(isPAAvailable, "1", "0")
		End Sub

		Public Function CheckUserRole() As Boolean
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				' Returns False without asking the server when no role or project is selected. A
				' Nothing role list from the server is treated as empty.
				If UserProfile.UserRole Is Nothing OrElse UserProfile.ProjectProperties.IsEmpty Then
					Return False
				End If
				Dim currentRoleType = UserProfile.UserRole.Type
				Dim rolesForCurrentUser As Integer() = service.GetUserRoles(UserProfile.ProjectProperties.Id)
				For Each role In If(rolesForCurrentUser, New Integer(-1) {})
					If role = currentRoleType OrElse role = CInt(RoleType.Administrator) Then
						Return True
					End If
				Next
				Return False
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return False
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		''' <summary>Opens session if it is not exists.</summary>
		Public Sub OpenSession()
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				Dim sessionId As Integer = UserProfile.SessionId
				' Opens a new session when the stored id is missing or the server no longer knows
				' it. Unlike tryOpenSession, a non-positive id returned by OpenSessionEx is stored
				' as is.
				If sessionId <= 0 OrElse (Not service.IsSessionExists(sessionId)) Then
					sessionId = service.OpenSessionEx(UserProfile.UserRole.Type, CInt(TaskType.MultiPageTask Or TaskType.SinglePageTask))
					UserProfile.SessionId = sessionId
					' Saving the id per user and project lets TryCloseLastOpenedSession close this
					' session on a later page load.
					service.SetSettingValue(UserProfile.UserId, UserProfile.ProjectProperties.Id, 0, DataVerificationLastOpenedSessionIDStr, sessionId.ToString())
				End If
				AddMessageToEventLog("WebServiceWrapper.OpenSession" + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.OpenSession, sessionId)
			Catch ex As Exception
				AddExceptionToEventLog(ex)
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Sub

		Public Sub OpenTask()
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				Dim sessionId As Integer = UserProfile.SessionId
				Dim taskId As Integer = UserProfile.TaskId
				If sessionId > 0 AndAlso taskId > 0 Then
					' The batch id is read from the server after OpenTask; the results of OpenTask
					' and OpenBatch are not checked.
					service.OpenTask(sessionId, taskId)
					service.OpenBatch(sessionId, service.GetTaskInfo(taskId).BatchId)
				End If
			Catch ex As Exception
				AddExceptionToEventLog(ex)
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Sub

		Public Function PostponeTask() As Boolean
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()

				Dim sessionId As Integer = UserProfile.SessionId
				Dim taskId As Integer = UserProfile.TaskId

				' Returns True once the server call completes; the task fields in UserProfile and
				' the ticket stay as they are.
				If sessionId <= 0 OrElse taskId <= 0 Then
					Return False
				End If

				service.PostponeTask(sessionId, taskId, String.Empty)
				Return True
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return False
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		Public Function GetUserId() As Integer
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service
				' Non-positive ids and errors from AddUserIfNotExist give -1. This method has no
				' outer Catch, so errors from CreateInitializer reach the caller.
				Try
					Dim userId As Integer = service.AddUserIfNotExist()
					Return If(userId > 0, userId, -1)
				Catch
					Return -1
				End Try
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		Public Function CheckUserId() As Boolean
			' OrElse skips the server call when no id is stored. Otherwise a mismatch clears the
			' user: for example, stored 12 with server 15 clears the data and returns False.
			If UserProfile.UserId <= 0 OrElse UserProfile.UserId <> GetUserId() Then
				UserProfile.ClearUserData()
			End If
			Return UserProfile.UserId > 0
		End Function

		Public Sub TryCloseLastOpenedSession()
			Dim closeLastOpenedSessionOnPageLoad As Boolean = False
			' This step is opt-in: a missing setting becomes "false", and text that does not parse
			' leaves the flag False.
			Boolean.TryParse(If(ConfigurationManager.AppSettings("CloseLastOpenedSessionOnPageLoad"), "false"), closeLastOpenedSessionOnPageLoad)
			If Not closeLastOpenedSessionOnPageLoad Then
				Return
			End If

			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service
				Dim lastOpenedSessionId As String = service.GetSettingValue(UserProfile.UserId, UserProfile.ProjectProperties.Id, 0, DataVerificationLastOpenedSessionIDStr)
				Dim lastOpenedSessionIdValue As Integer = 0
				' A missing or non-numeric stored value parses to 0, so nothing is closed.
				Integer.TryParse(If(lastOpenedSessionId, ""), lastOpenedSessionIdValue)
				If lastOpenedSessionIdValue > 0 AndAlso service.IsSessionExists(lastOpenedSessionIdValue) Then
					service.CloseSession(lastOpenedSessionIdValue)
				End If
				' The stored id is blanked whether or not a session was closed, so each saved
				' session is tried only once.
				service.SetSettingValue(UserProfile.UserId, UserProfile.ProjectProperties.Id, 0, DataVerificationLastOpenedSessionIDStr, "")
			Catch ex As Exception
				AddExceptionToEventLog(ex)
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Sub

		''' <summary>
		''' Returns the raw id from OpenSessionEx, which may be zero or less, while
		''' UserProfile.SessionId is clamped to 0 in that case. The caller tests the returned value.
		''' </summary>
		Private Function tryOpenSession(service As WelleLiaWebServiceApiVersion2) As Integer
			Dim result As Integer = UserProfile.SessionId
			If result <= 0 OrElse (Not service.IsSessionExists(result)) Then
				result = service.OpenSessionEx(UserProfile.UserRole.Type, CInt(TaskType.MultiPageTask Or TaskType.SinglePageTask))
				AddMessageToEventLog("WebServiceWrapper.TryOpenSessionAndProject : OpenSessionEx" + System.Environment.NewLine + "SessionId: " + CStr(result) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.OpenSession, result)
				UserProfile.SessionId = If(result > 0, result, 0)
				service.SetSettingValue(UserProfile.UserId, UserProfile.ProjectProperties.Id, 0, DataVerificationLastOpenedSessionIDStr, UserProfile.SessionId.ToString())
			End If
			Return result
		End Function

		Private Function checkAccessToProject(service As WelleLiaWebServiceApiVersion2) As Boolean
			Dim sessionId As Integer = UserProfile.SessionId
			Dim project As ProjectProperties = UserProfile.ProjectProperties

			' AndAlso skips the server call when there is no session or project; -1 is passed as
			' the batch type argument.
			Dim result As Boolean = sessionId > 0 AndAlso (Not project.IsEmpty) AndAlso service.HasRightsForBatchType(sessionId, project.Id, -1, UserProfile.UserRole.Type)
			AddMessageToEventLog("WebServiceWrapper.TryOpenSessionAndProject : HasRightsForBatchType" + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "ProjectId: " + CStr(project.Id) + System.Environment.NewLine + "User: " + UserProfile.Login + System.Environment.NewLine + "Result: " + CStr(result), EventLogMessageType.HasRightsForBatchType, If(result, 1, 0))
			Return result
		End Function

		''' <summary>
		''' Resets only the task, batch and comment fields; ticket state is handled separately by
		''' releaseCurrentTicket.
		''' </summary>
		Private Sub clearCurrentTask()
			UserProfile.TaskId = 0
			UserProfile.BatchId = 0
			UserProfile.TaskComment = String.Empty
		End Sub

		''' <summary>Opens task selected as active in session. Return false if active task can not be opened.</summary>
		Private Function tryOpenCurrentTask(service As WelleLiaWebServiceApiVersion2) As Boolean
			Try
				' The stored task is resumed only when it belongs to the current project, is at
				' the verification stage, and still has documents. Each rejection clears the local
				' task fields, and an empty task is also closed on the server.
				Dim taskId As Integer = UserProfile.TaskId
				Dim sessionId As Integer = UserProfile.SessionId
				If sessionId <= 0 OrElse taskId <= 0 Then
					clearCurrentTask()
					Return False
				End If
				Dim isTaskOpened As Boolean = False
				Dim taskInfo As Task = service.GetTaskInfo(taskId)
				If taskInfo.ProjectId <> UserProfile.ProjectProperties.Id OrElse taskInfo.StageType <> CUInt(StageType.Verification) Then
					clearCurrentTask()
					Return False
				End If
				If service.GetTaskDocuments(taskId).DocumentsCount = 0 Then
					service.CloseTask(sessionId, taskId)
					AddMessageToEventLog("WebServiceWrapper.tryOpenCurrentTask : CloseTask" + System.Environment.NewLine + "The task is empty." + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.CloseTask, taskId)
					clearCurrentTask()
					Return False
				End If
				Dim sessionTaskId As Integer = service.GetCurrentTask(sessionId)
				' A task the server already holds as the session's active task is reused without
				' calling OpenTask or reopening its batch.
				If taskId = sessionTaskId AndAlso taskInfo.Status = CUInt(TaskStatus.TaskIsSelectedAsActiveInSession) Then
					' selected as active but not reserved
					AddMessageToEventLog("WebServiceWrapper.tryOpenCurrentTask : TestSessionTask" + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "Result: true" + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.TestSessionTask, If(isTaskOpened, 1, 0))
					UserProfile.TaskId = taskId
					Return True
				End If

				' If OpenTask fails, the stored task is dropped and TryOpenTask falls back to
				' requesting a new task.
				If service.OpenTask(sessionId, taskId) Then
					AddMessageToEventLog("WebServiceWrapper.tryOpenCurrentTask : OpenCurrentTask" + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "Result: true" + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.OpenCurrentTask, If(isTaskOpened, 1, 0))
					openBatchForTask(service, sessionId, taskId, taskInfo.BatchId)
					UserProfile.TaskId = taskId
					Return True
				End If
				AddMessageToEventLog("WebServiceWrapper.tryOpenCurrentTask : OpenCurrentTask" + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "Result: false" + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.OpenCurrentTask, If(isTaskOpened, 1, 0))
				clearCurrentTask()
				Return False
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				clearCurrentTask()
				Return False
			End Try
		End Function

		''' <summary>
		''' Errors are logged and swallowed, so a batch problem never stops the task from counting
		''' as opened. OpenBatch is called only when all three ids are positive.
		''' </summary>
		Private Sub openBatchForTask(service As WelleLiaWebServiceApiVersion2, sessionId As Integer, taskId As Integer, batchId As Integer)
			Try
				Dim isOpened As Boolean = False
				If sessionId > 0 AndAlso taskId > 0 AndAlso batchId > 0 Then
					isOpened = service.OpenBatch(sessionId, batchId)
				End If
				AddMessageToEventLog("WebServiceWrapper.openBatchForTask" + System.Environment.NewLine + "BatchId: " + CStr(batchId) + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "Result: " + isOpened.ToString() + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.OpenBatch, batchId)
			Catch ex As Exception
				AddExceptionToEventLog(ex)
			End Try
		End Sub

		''' <summary>
		''' Reads the batch id from the server instead of UserProfile. Errors are swallowed so the
		''' task close, cancel or exception call that follows still runs.
		''' </summary>
		Private Sub closeBatchForTask(service As WelleLiaWebServiceApiVersion2, sessionId As Integer, taskId As Integer)
			Try
				Dim taskInfo As Task = service.GetTaskInfo(taskId)
				If sessionId > 0 AndAlso taskId > 0 AndAlso taskInfo.BatchId > 0 Then
					service.CloseBatch(sessionId, taskInfo.BatchId)
				End If
				AddMessageToEventLog("WebServiceWrapper.closeBatchForTask" + System.Environment.NewLine + "BatchId: " + CStr(taskInfo.BatchId) + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.OpenBatch, taskInfo.BatchId)
			Catch ex As Exception
				AddExceptionToEventLog(ex)
			End Try
		End Sub

		''' <summary>
		''' Repeatedly asks the server for a task on the verification stages. Empty tasks are closed
		''' and the loop asks again, and the loop ends on the first task with documents or when no
		''' task id is returned. There is no Catch here; errors reach TryOpenTask, which clears task
		''' state.
		''' </summary>
		Private Function tryOpenFirstNonEmptyTask(service As WelleLiaWebServiceApiVersion2) As Boolean
			Dim sessionId As Integer = UserProfile.SessionId
			Dim projectId As Integer = UserProfile.ProjectProperties.Id

			Dim stages As ProcessingStage() = service.GetProcessingStages(projectId, UserProfile.BatchTypeId, CInt(StageType.Verification), Nothing)
			Dim stageIds As Integer() = New Integer(stages.Length - 1) {}
			For i As Integer = 0 To stageIds.Length - 1
				stageIds(i) = stages(i).Id
			Next

			While True
				Dim taskId As Integer = service.GetTaskByStageId(sessionId, projectId, stageIds, True)
				AddMessageToEventLog("WebServiceWrapper.tryOpenFirstNonEmptyTask : GetTask" + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.GetTask, taskId)
				If taskId <= 0 Then
					clearCurrentTask()
					Return False
				End If

				If service.GetTaskDocuments(taskId).DocumentsCount > 0 Then
					AddMessageToEventLog("WebServiceWrapper.tryOpenFirstNonEmptyTask : GetTaskDocuments" + System.Environment.NewLine + "The task is not empty." + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.GetTask, taskId)
					Dim taskInfo As Task = service.GetTaskInfo(taskId)
					' Unlike tryOpenCurrentTask, this path also stores the batch id and the task
					' comment in UserProfile.
					UserProfile.TaskId = taskId
					UserProfile.BatchId = taskInfo.BatchId
					UserProfile.TaskComment = taskInfo.Comment
					openBatchForTask(service, sessionId, taskId, taskInfo.BatchId)
					Return True
				End If

				service.CloseTask(sessionId, taskId)
				AddMessageToEventLog("WebServiceWrapper.tryOpenFirstNonEmptyTask : CloseTask" + System.Environment.NewLine + "The task is empty." + System.Environment.NewLine + "TaskId: " + CStr(taskId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.CloseTask, taskId)
			End While
		End Function
#End Region

#Region "Network"

		Public Function CreateServiceUrl(scheme As String, serverName As String, isFileService As Boolean) As String
			Return CreateServiceUrl(scheme & Uri.SchemeDelimiter & serverName, isFileService)
		End Function

		Public Function CreateServiceUrl(prefix As String, isFileService As Boolean) As String
			Dim url = prefix
			Dim useCustomAuthentication = ConfigurationManager.AppSettings("UseCustomAuthentication")
			' Boolean.Parse is reached only when a ticket or password is present, and it throws on
			' text such as "yes". setUserIdAndFullName instead compares the setting with "true"
			' and treats other text as false.
			Dim usingCustomAuthentication = (UserProfile.AuthTicket.Length > 0 OrElse UserProfile.Password.Length > 0) AndAlso (Not String.IsNullOrEmpty(useCustomAuthentication)) AndAlso Boolean.Parse(useCustomAuthentication)
			If isFileService Then
				url &= (If(usingCustomAuthentication, NonLocalizedResources.ExternalWebFileServiceUrl, NonLocalizedResources.WebFileServiceUrl))
			Else
				url &= (If(usingCustomAuthentication, NonLocalizedResources.ExternalWebServiceUrl, NonLocalizedResources.WebServiceUrl))

			End If
			Return url
		End Function

#End Region

#Region "Ticket"

		Public Function UpdateTicket() As Boolean
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				Dim sessionId As Integer = UserProfile.SessionId
				Dim ticketId As Integer = UserProfile.TicketId
				Dim result As Boolean = True
				' With no session or ticket there is nothing to renew, so the result stays True.
				' The updated ticket returned by the server is discarded.
				If sessionId > 0 AndAlso ticketId > 0 Then
					Dim updatedTicket As TicketInfo = Nothing
					result = service.UpdateTicket(sessionId, ticketId, updatedTicket)
				End If
				AddMessageToEventLog("WebServiceWrapper.UpdateTicket" + System.Environment.NewLine + "Result: " + result.ToString() + System.Environment.NewLine + "TicketId: " + CStr(ticketId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.UpdateTicket, If(result, 1, 0))
				Return result
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return False
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Function

		Public Sub ReleaseTicket()
			Dim Initializer As WebServiceInitializer = Nothing
			Try
				Initializer = WebServiceInitializer.CreateInitializer()
				Dim service As WelleLiaWebServiceApiVersion2 = Initializer.Service()
				' Public entry point for releaseCurrentTicket that supplies its own service
				' instance.
				releaseCurrentTicket(service)
			Catch ex As Exception
				AddExceptionToEventLog(ex)
			Finally
				WebServiceInitializer.Deinitialize(Initializer)
			End Try
		End Sub

		''' <summary>
		''' Requires a session, and releases any held ticket first. TicketId becomes 0 when
		''' GetNewTicket reports failure, and newTicket is read only on success.
		''' </summary>
		Private Function tryGetTicket(service As WelleLiaWebServiceApiVersion2) As Boolean
			Try
				Dim sessionId As Integer = UserProfile.SessionId
				If sessionId <= 0 Then
					Return False
				End If

				If UserProfile.TicketId > 0 Then
					releaseCurrentTicket(service)
				End If

				Dim newTicket As TicketInfo = Nothing
				Dim result As Boolean = service.GetNewTicket(sessionId, CInt(TaskType.MultiPageTask Or TaskType.SinglePageTask), newTicket)
				Dim ticketId As Integer = If(result, newTicket.TicketId, 0)
				UserProfile.TicketId = ticketId
				AddMessageToEventLog("WebServiceWrapper.tryGetTicket" + System.Environment.NewLine + "TicketId: " + CStr(ticketId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.GetTicket, ticketId)
				Return result
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				Return False
			End Try
		End Function

		''' <summary>
		''' TicketId is zeroed on both the success and error paths, so the profile never keeps a
		''' ticket after a release attempt.
		''' </summary>
		Private Sub releaseCurrentTicket(service As WelleLiaWebServiceApiVersion2)
			Try
				Dim sessionId As Integer = UserProfile.SessionId
				Dim ticketId As Integer = UserProfile.TicketId
				If sessionId > 0 AndAlso ticketId > 0 Then
					service.ReleaseTicket(sessionId, ticketId)
				End If
				UserProfile.TicketId = 0
				AddMessageToEventLog("WebServiceWrapper.releaseTicket" + System.Environment.NewLine + "TicketId: " + CStr(ticketId) + System.Environment.NewLine + "SessionId: " + CStr(sessionId) + System.Environment.NewLine + "User: " + UserProfile.Login, EventLogMessageType.ReleaseTicket, ticketId)
			Catch ex As Exception
				AddExceptionToEventLog(ex)
				UserProfile.TicketId = 0
			End Try
		End Sub

#End Region

#Region "EventLog"

		''' <summary>
		''' Never throws, so logging problems cannot change the result of the calling wrapper.
		''' </summary>
		Public Sub AddMessageToEventLog(message As String, messageType As EventLogMessageType, id As Integer)
			Try
				If isLoggingEnabled() Then
					writeToEventLog(message, messageType, id)
				End If
			Catch
			End Try
		End Sub

		Public Sub AddExceptionToEventLog([error] As Exception)
			Try
				If isLoggingEnabled() Then
					Dim message = "Unhandled exception." + System.Environment.NewLine
					message += "User: " + UserProfile.Login + System.Environment.NewLine
					' Walks the InnerException chain, adding the type, message and stack trace for
					' each level to one entry.
					While [error] IsNot Nothing
						message += "Type: " + [error].GetType().Name + System.Environment.NewLine
						message += "Message: " + [error].Message + System.Environment.NewLine
						message += [error].StackTrace + System.Environment.NewLine
						[error] = [error].InnerException
					End While
					writeToEventLog(message, EventLogMessageType.Exception, 0)
				End If
			Catch
			End Try
		End Sub

		Private Function isLoggingEnabled() As Boolean
			If (Not _isLoggingEnabled.HasValue) Then
				' Reads the EnableLogging value from a machine-wide registry key. A missing value
				' yields the "false" default, a missing key yields Nothing, and a non-string value
				' fails TryCast, all of which mean disabled.
				Dim enableLogging = TryCast(Registry.GetValue(Microsoft.Win32.Registry.LocalMachine.Name + "\Software\TORLATIX\WelleLia\10.0\WebDataVerification", "EnableLogging", "false"), String)
				_isLoggingEnabled = (Not String.IsNullOrEmpty(enableLogging)) AndAlso enableLogging.Equals("true", StringComparison.OrdinalIgnoreCase)
				' "Logging enabled." is written once per process, when the switch is first read as
				' true.
				If _isLoggingEnabled.GetValueOrDefault() Then
					writeToEventLog("Logging enabled.", EventLogMessageType.StartLogging, 0)
				End If
			End If
			Return _isLoggingEnabled.GetValueOrDefault()
		End Function

		Private Sub writeToEventLog(message As String, messageType As EventLogMessageType, id As Integer)
			Using eventLog As New EventLog(NonLocalizedResources.EventLogName)
				eventLog.Source = NonLocalizedResources.EventSourceName
				' EventLog.WriteEntry accepts event ids only from 0 to 65535, so the id is masked
				' to 16 bits: 70000 becomes 4464, and -1 becomes 65535. The message type is passed
				' as the category.
				eventLog.WriteEntry(message, EventLogEntryType.Information, id And &HFFFF, CShort(messageType))
			End Using
		End Sub

#End Region
	End Module
End Namespace
