using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.Xml.Linq;
using Resources;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// The site's calls to the application server. Each call makes a WebServiceInitializer (the
	/// proxy with the signed-in user's credentials or ticket), calls the service and releases the
	/// initializer; the server session of a page is kept in UserSettings.CurrentSessionId.
	/// </summary>
	public static class ApplicationServerWrapper
	{
		public const int VerificationStationType = 12;
		public const int FrontOfficeRoleType = 13;
		public const int AdministratorRoleType = 10;
		/// <summary>Role types of the verification station: data verifier, verifier, senior verifier.</summary>
		public static readonly int[] VerificationRoleTypes = { 2, 3, 6 };

		private const string LastOpenedSessionSetting = "VerificationLastOpenedSessionID";
		private const string EFormBatchIdKey = "CurrentEFormBatchId";

		private static T call<T>(Func<WelleLiaWebServiceApiVersion2, T> action)
		{
			WebServiceInitializer initializer = null;
			try
			{
				initializer = WebServiceInitializer.CreateInitializer();
				return action(initializer.Service);
			}
			finally
			{
				WebServiceInitializer.Deinitialize(initializer);
			}
		}

		private static void call(Action<WelleLiaWebServiceApiVersion2> action)
		{
			call<object>(service => { action(service); return null; });
		}

		#region Sign-in and sessions

		/// <summary>
		/// True when the server accepts the stored credentials or ticket.
		/// </summary>
		public static bool CheckAuth()
		{
			try
			{
				call(service => service.GetSettingValue(0, 0, 0, NonLocalizedResources.DatabaseGuidParameter));
				return true;
			}
			catch
			{
				return false;
			}
		}

		/// <summary>
		/// Signs the user in: stores the credentials, asks the server for the user's id and name, and
		/// checks that the user has a project to work on.
		/// </summary>
		public static bool TryLogOn(string ticket, string login, string password, bool eForm, out string errorMessageKey)
		{
			errorMessageKey = string.Empty;
			try
			{
				UserSettings.SetUserAuth(ticket, login, password);
				int userId = call(service => service.AddUserIfNotExist());
				if (userId <= 0)
				{
					UserSettings.ClearUserData();
					return false;
				}
				UserSettings.UserId = userId;

				User user = null;
				call(service => service.GetUser(userId, out user));
				string name = (user == null) ? login : (!string.IsNullOrEmpty(user.FullName) ? user.FullName : user.Name);
				UserSettings.UserFullName = string.IsNullOrEmpty(name) ? login : name;
				UserSettings.ApplicationServerDatabaseGuid = call(service => service.GetSettingValue(0, 0, 0, NonLocalizedResources.DatabaseGuidParameter)) ?? string.Empty;

				if (GetAvailableProjects(eForm).Length == 0)
				{
					errorMessageKey = "NoAvailableProjects";
					UserSettings.ClearUserData();
					return false;
				}
				UserSettings.StationsAvailable = eForm ? "0_0_0_1" : "1_0_0_0";
				return true;
			}
			catch (Exception exception)
			{
				ApplicationLogger.WriteExceptionToLog(exception);
				UserSettings.ClearUserData();
				return false;
			}
		}

		/// <summary>
		/// True when a user is signed in and the server still knows him under the stored id; else
		/// the user data are cleared.
		/// </summary>
		public static bool CheckUserId()
		{
			int storedId = UserSettings.UserId;
			int serverId = 0;
			if (storedId > 0)
			{
				try
				{
					serverId = call(service => service.AddUserIfNotExist());
				}
				catch
				{
					serverId = 0;
				}
			}
			if (storedId <= 0 || storedId != serverId)
			{
				UserSettings.ClearUserData();
				return false;
			}
			return true;
		}

		/// <summary>
		/// True when the chosen role is still one of the user's verification roles in the current project.
		/// </summary>
		public static bool CheckUserRole()
		{
			RoleProperties current = UserSettings.UserRole;
			if (current == null || UserSettings.CurrentProjectId <= 0)
				return false;
			int[] userRoleTypes = call(service => service.GetUserRoles(UserSettings.CurrentProjectId)) ?? new int[0];
			return userRoleTypes.Contains(current.Type) || userRoleTypes.Contains(AdministratorRoleType);
		}

		public static void OpenSession(bool eForm)
		{
			call(service =>
			{
				int sessionId = UserSettings.CurrentSessionId;
				if (sessionId > 0 && service.IsSessionExists(sessionId))
					return;
				RoleProperties role = UserSettings.UserRole;
				int roleType = eForm ? FrontOfficeRoleType : (role != null ? role.Type : VerificationRoleTypes[1]);
				sessionId = service.OpenSessionEx(roleType, VerificationStationType);
				UserSettings.CurrentSessionId = sessionId;
				if (UserSettings.UserId > 0)
					service.SetSettingValue(UserSettings.UserId, 0, 0, LastOpenedSessionSetting, sessionId.ToString());
			});
		}

		public static void CloseSession()
		{
			int sessionId = UserSettings.CurrentSessionId;
			if (sessionId > 0 && CloseSession(sessionId))
				UserSettings.CurrentSessionId = 0;
		}

		public static bool CloseSession(int sessionId)
		{
			try
			{
				call(service =>
				{
					if (service.IsSessionExists(sessionId))
						service.CloseSession(sessionId);
				});
				return true;
			}
			catch (Exception exception)
			{
				ApplicationLogger.WriteExceptionToLog(exception);
				return false;
			}
		}

		/// <summary>
		/// Closes the session that the user opened last (remembered on the server), when the site
		/// is set to do so (CloseLastOpenedSessionOnPageLoad).
		/// </summary>
		public static void TryCloseLastOpenedSession()
		{
			bool needTo;
			if (!bool.TryParse(ConfigurationManager.AppSettings["CloseLastOpenedSessionOnPageLoad"] ?? "false", out needTo) || !needTo)
				return;
			int userId = UserSettings.UserId;
			if (userId <= 0)
				return;
			call(service =>
			{
				int lastSessionId;
				int.TryParse(service.GetSettingValue(userId, 0, 0, LastOpenedSessionSetting) ?? string.Empty, out lastSessionId);
				if (lastSessionId > 0 && service.IsSessionExists(lastSessionId))
					service.CloseSession(lastSessionId);
				service.SetSettingValue(userId, 0, 0, LastOpenedSessionSetting, string.Empty);
			});
			UserSettings.CurrentSessionId = 0;
		}

		#endregion

		#region User, projects, roles, settings

		/// <summary>
		/// The projects where the user holds a verification role (for e-forms: the front-office role).
		/// </summary>
		public static ProjectInformation[] GetAvailableProjects(bool eForm)
		{
			int userId = UserSettings.UserId;
			return call(service =>
			{
				var projects = new List<ProjectInformation>();
				foreach (Project project in service.GetProjectsForUser(userId, eForm ? FrontOfficeRoleType : -1) ?? new Project[0])
				{
					if (!eForm && !getRolesForProject(service, project.Id).Any(isRoleForVerification))
						continue;
					Guid guid;
					Guid.TryParse(project.Guid, out guid);
					projects.Add(new ProjectInformation(project.Id, guid, project.Name, project.IsTestProject));
				}
				return projects.ToArray();
			});
		}

		/// <summary>
		/// The user's verification roles in a project.
		/// </summary>
		public static RoleProperties[] GetUserVerificationRolesForProject(int projectId)
		{
			return call(service => getRolesForProject(service, projectId).Where(isRoleForVerification).ToArray());
		}

		/// <summary>
		/// The roles of the project whose types the user holds (all of them for an administrator).
		/// </summary>
		private static RoleProperties[] getRolesForProject(WelleLiaWebServiceApiVersion2 service, int projectId)
		{
			Role[] roles = service.GetRoles(projectId) ?? new Role[0];
			int[] userRoleTypes = service.GetUserRoles(projectId) ?? new int[0];
			bool isAdministrator = userRoleTypes.Contains(AdministratorRoleType);
			return roles.Where(role => isAdministrator || userRoleTypes.Contains(role.Type))
				.Select(role => new RoleProperties(role.Type, role.Name, role.Attributes, role.Id))
				.ToArray();
		}

		private static bool isRoleForVerification(RoleProperties role)
		{
			return !role.HasAnyPermission(RolePermissions.IsHidden | RolePermissions.IsDisabled) && VerificationRoleTypes.Contains(role.Type);
		}

		public static User GetUser(int userId)
		{
			if (userId <= 0)
				return null;
			User user = null;
			return call(service => service.GetUser(userId, out user)) ? user : null;
		}

		public static User[] GetAvailableUsers(int batchTypeId, int stageExternalId)
		{
			UserList users = call(service => service.GetAvailableUsers(UserSettings.CurrentProjectId, batchTypeId, stageExternalId));
			return (users == null || users.Users == null) ? new User[0] : users.Users;
		}

		/// <summary>
		/// A setting of the user kept on the server (empty without a signed-in user).
		/// </summary>
		public static string GetUserString(string key)
		{
			int userId = UserSettings.UserId;
			if (userId <= 0)
				return string.Empty;
			return call(service => service.GetSettingValue(userId, 0, 0, key));
		}

		public static void SetUserString(string key, string value)
		{
			int userId = UserSettings.UserId;
			if (userId <= 0)
				return;
			call(service => service.SetSettingValue(userId, 0, 0, key, value));
		}

		#endregion

		#region Stages, queues and tasks

		public static ProcessingStageExt[] GetProcessingStagesEx()
		{
			return call(service => service.GetProcessingStagesExt(UserSettings.CurrentProjectId, -1, -1, string.Empty)) ?? new ProcessingStageExt[0];
		}

		public static Queue[] GetAvailableQueues()
		{
			return call(service => service.GetAvailableQueues(UserSettings.CurrentSessionId, UserSettings.CurrentProjectId)) ?? new Queue[0];
		}

		/// <summary>
		/// Drops from the current queue the stages that are no longer among the available queues.
		/// </summary>
		public static void UpdateCurrentQueueStageIds()
		{
			int[] current = QueueDescription.StringToStageIds(UserSettings.CurrentQueueStageIds);
			if (current.Length == 0)
				return;
			int[] available = GetAvailableQueues().Select(queue => queue.Id).ToArray();
			UserSettings.CurrentQueueStageIds = QueueDescription.StageIdsToString(current.Where(available.Contains).ToArray());
		}

		/// <summary>
		/// The available tasks of the project (all stages); batchId 0 means of every batch.
		/// </summary>
		public static TaskListExt GetAvailableTasksEx(int batchId)
		{
			TaskListExt tasks = call(service => service.GetAvailableTasksExt(UserSettings.CurrentSessionId, UserSettings.CurrentProjectId, 0, false)) ?? new TaskListExt();
			if (batchId > 0 && tasks.Tasks != null)
			{
				tasks.Tasks = tasks.Tasks.Where(task => task.BatchId == batchId).ToArray();
				tasks.TasksCount = tasks.Tasks.Length;
			}
			return tasks;
		}

		/// <summary>
		/// The available tasks of the project at a stage type (0: all), with their batch types.
		/// </summary>
		public static TaskListExt2 GetAvailableTasksEx2(int processingStage)
		{
			return call(service =>
			{
				TaskListExt tasks = service.GetAvailableTasksExt(UserSettings.CurrentSessionId, UserSettings.CurrentProjectId, processingStage, false);
				return toTaskList2(service, (tasks == null || tasks.Tasks == null) ? new TaskExt[0] : tasks.Tasks);
			});
		}

		/// <summary>
		/// The user's postponed tasks of the project at a stage type (0: all), with their batch types.
		/// </summary>
		public static TaskListExt2 GetPostponedTasksExt2(int processingStage)
		{
			return call(service =>
			{
				TaskList tasks = service.GetPostponedTasks(UserSettings.CurrentSessionId, UserSettings.CurrentProjectId, processingStage);
				TaskExt[] details = (tasks == null || tasks.Tasks == null) ? new TaskExt[0] : tasks.Tasks.Select(task => service.GetTaskInfoExt(task.Id)).Where(task => task != null).ToArray();
				return toTaskList2(service, details);
			});
		}

		private static TaskListExt2 toTaskList2(WelleLiaWebServiceApiVersion2 service, TaskExt[] tasks)
		{
			var batchTypeIds = new Dictionary<int, int>();
			var result = new List<TaskExt2>();
			foreach (TaskExt task in tasks)
			{
				int batchTypeId;
				if (!batchTypeIds.TryGetValue(task.BatchId, out batchTypeId))
				{
					Batch batch = service.GetBatch(task.BatchId);
					batchTypeId = batch == null ? 0 : batch.BatchTypeId;
					batchTypeIds[task.BatchId] = batchTypeId;
				}
				result.Add(new TaskExt2
				{
					Id = task.Id, ProjectId = task.ProjectId, BatchTypeId = batchTypeId, BatchId = task.BatchId, Priority = task.Priority,
					Status = task.Status, CreationTime = task.CreationTime, ModificationTime = task.ModificationTime, Comment = task.Comment,
					StageType = task.StageType, UserId = task.UserId, Flags = task.Flags, CreatorId = task.CreatorId, BatchName = task.BatchName,
					StageExternalId = task.StageExternalId
				});
			}
			return new TaskListExt2 { Tasks = result.ToArray(), TasksCount = result.Count };
		}

		public static TaskExt GetTaskProperties(int taskId)
		{
			return call(service => service.GetTaskInfoExt(taskId));
		}

		public static TaskDocument GetTaskDocument(int taskId, int documentId)
		{
			if (taskId <= 0)
				return null;
			TaskDocumentList documents = call(service => service.GetTaskDocuments(taskId));
			return (documents == null || documents.Documents == null) ? null : documents.Documents.FirstOrDefault(document => document.DocumentId == documentId);
		}

		/// <summary>
		/// Makes a task of the given documents of a batch at a stage (for a user, or for anyone when 0).
		/// </summary>
		public static int CreateTask(int sessionId, int stageExternalId, TaskPriority priority, string comment, int userId, int[] documentIds, int batchId)
		{
			return call(service => service.CreateTask(sessionId, stageExternalId, (int)priority, comment ?? string.Empty, userId, documentIds, false));
		}

		#endregion

		#region Batches

		public static Batch GetBatch(int batchId)
		{
			return call(service => service.GetBatch(batchId));
		}

		public static void UpdateBatch(Batch batch)
		{
			call(service => service.UpdateBatch(UserSettings.CurrentSessionId, batch));
		}

		public static bool DeleteBatch(int batchId)
		{
			return call(service => service.DeleteBatch(UserSettings.CurrentSessionId, batchId));
		}

		public static string GetBatchName(int batchId)
		{
			Batch batch = GetBatch(batchId);
			return batch == null ? string.Empty : batch.Name;
		}

		public static int GetBatchTypeId(int batchId)
		{
			Batch batch = GetBatch(batchId);
			return batch == null ? 0 : batch.BatchTypeId;
		}

		public static int GetBatchExternalStageId(int batchId)
		{
			DetailedBatch2 batch = call(service => service.GetDetailedBatch2(batchId));
			return batch == null ? 0 : batch.StageExternalId;
		}

		public static void ChangeBatchPriority(int batchId, TaskPriority priority)
		{
			call(service =>
			{
				Batch batch = service.GetBatch(batchId);
				batch.Priority = (int)priority;
				service.UpdateBatch(UserSettings.CurrentSessionId, batch);
			});
		}

		public static DetailedBatch GetDetailedBatch(int batchId)
		{
			return call(service => service.GetDetailedBatch(batchId));
		}

		/// <summary>
		/// The batch of the current project with this id, or null.
		/// </summary>
		public static DetailedBatch2 FindBatch(int batchId)
		{
			return GetDetailedBatches().FirstOrDefault(batch => batch.Id == batchId);
		}

		/// <summary>
		/// The batches of the current project that the user may see (own ones only when the role says so).
		/// </summary>
		public static DetailedBatch2[] GetDetailedBatches()
		{
			RoleProperties role = UserSettings.UserRole;
			bool ownOnly = role != null && role.HasAnyPermission(RolePermissions.AccessToOwnBatchesOnly);
			return call(service => service.GetDetailedBatches2(UserSettings.CurrentProjectId, UserSettings.UserId, ownOnly)) ?? new DetailedBatch2[0];
		}

		public static DetailedBatch2[] GetDetailedBatchesAtStages(int[] stageExternalIds)
		{
			return GetDetailedBatches().Where(batch => stageExternalIds.Contains(batch.StageExternalId)).ToArray();
		}

		#endregion

		#region Batch types and templates

		public static BatchType GetBatchType(int batchTypeId)
		{
			return call(service => service.GetBatchType(batchTypeId));
		}

		/// <summary>
		/// The parsed definitions of the project's batch types (from their XML, GetBatchTypeXml).
		/// </summary>
		public static BatchTypeProperties[] GetBatchTypesProperties()
		{
			int projectId = UserSettings.CurrentProjectId;
			return call(service =>
			{
				var result = new List<BatchTypeProperties>();
				foreach (BatchType batchType in service.GetBatchTypes(projectId) ?? new BatchType[0])
				{
					string xml = service.GetBatchTypeXml(projectId, batchType.Id);
					if (!string.IsNullOrEmpty(xml))
						result.Add(new BatchTypeXmlParser(XDocument.Parse(xml), batchType.Id).Parse());
				}
				return result.ToArray();
			});
		}

		/// <summary>
		/// The batch types of a project that e-forms can be made in (those with templates).
		/// </summary>
		public static List<BatchType> GetBatchTypesPropertiesforEForm(int projectId)
		{
			return call(service => (service.GetBatchTypes(projectId) ?? new BatchType[0])
				.Where(batchType => (service.GetBatchTypeTemplates(projectId, batchType.Id) ?? new int[0]).Length > 0)
				.ToList());
		}

		public static List<Template> GetBatchTypeTemplates(int projectId, int batchTypeId)
		{
			return call(service =>
			{
				int[] ids = service.GetBatchTypeTemplates(projectId, batchTypeId) ?? new int[0];
				return (service.GetTemplates(projectId) ?? new Template[0]).Where(template => ids.Contains(template.Id) && !template.IsDisabled).ToList();
			});
		}

		#endregion

		#region Documents

		public static Document2[] GetBatchDocuments(int batchId)
		{
			return call(service => service.GetDocuments2(batchId)) ?? new Document2[0];
		}

		/// <summary>
		/// A document by its id (of the current batch, or of any batch when no batch is current).
		/// </summary>
		public static Document2 GetDocument(int documentId)
		{
			return call(service => service.GetDocument2(UserSettings.CurrentBatchId > 0 ? UserSettings.CurrentBatchId : 0, documentId));
		}

		public static bool DeleteDocument(int batchId, int documentId)
		{
			return call(service => service.DeleteDocument(UserSettings.CurrentSessionId, batchId, documentId));
		}

		public static void SetDocumentParameters(int documentId, RegistrationProperty[] properties)
		{
			call(service => service.SetDocumentProperties(UserSettings.CurrentSessionId, UserSettings.CurrentBatchId, documentId, properties));
		}

		public static void ChangeDocumentPriority(int documentId, TaskPriority priority)
		{
			call(service => service.SetDocumentPriority(UserSettings.CurrentSessionId, documentId, (int)priority));
		}

		#endregion

		#region Attachments

		private static int attachmentObjectId(int batchId, int documentId, int pageId, AttachmentType type)
		{
			switch (type)
			{
				case AttachmentType.Document:
					return documentId;
				case AttachmentType.Page:
					return pageId;
				default:
					return batchId;
			}
		}

		public static string[] GetAttachments(int batchId, int documentId, int pageId, AttachmentType type)
		{
			return call(service => service.GetAttachmentNames((int)type, attachmentObjectId(batchId, documentId, pageId, type), batchId, UserSettings.CurrentProjectId));
		}

		public static int GetAttachmentCount(int batchId, int documentId, int pageId, AttachmentType type)
		{
			string[] names = GetAttachments(batchId, documentId, pageId, type);
			return names == null ? 0 : names.Length;
		}

		public static byte[] GetAttachment(int batchId, int documentId, int pageId, string name, AttachmentType type)
		{
			File file = call(service => service.LoadAttachment(UserSettings.CurrentSessionId, (int)type, attachmentObjectId(batchId, documentId, pageId, type), batchId, UserSettings.CurrentProjectId, name));
			return file == null ? null : file.Bytes;
		}

		public static void AddAttachment(int batchId, int documentId, int pageId, string name, byte[] content, AttachmentType type)
		{
			var file = new File { Name = name, Bytes = content };
			call(service => service.SaveAttachment(UserSettings.CurrentSessionId, (int)type, attachmentObjectId(batchId, documentId, pageId, type), batchId, UserSettings.CurrentProjectId, file));
		}

		public static void DeleteAttachment(int batchId, int documentId, int pageId, string name, AttachmentType type)
		{
			call(service => service.RemoveAttachment(UserSettings.CurrentSessionId, (int)type, attachmentObjectId(batchId, documentId, pageId, type), batchId, UserSettings.CurrentProjectId, name));
		}

		#endregion

		#region E-forms

		// The current e-form of the user is a batch of the chosen batch type, made for the chosen
		// template; its id is kept as a user setting.

		private static int currentEFormBatchId
		{
			get
			{
				int id;
				return int.TryParse(GetUserString(EFormBatchIdKey), out id) ? id : 0;
			}
			set { SetUserString(EFormBatchIdKey, value > 0 ? value.ToString() : string.Empty); }
		}

		/// <summary>
		/// The stage type of the current e-form's batch; Invalid when there is none.
		/// </summary>
		public static ProcessingStageType GetCurrentEFormStage()
		{
			int batchId = currentEFormBatchId;
			if (batchId <= 0)
				return ProcessingStageType.Invalid;
			DetailedBatch2 batch;
			try
			{
				batch = call(service => service.GetDetailedBatch2(batchId));
			}
			catch
			{
				batch = null;
			}
			if (batch == null || batch.Id <= 0)
			{
				currentEFormBatchId = 0;
				return ProcessingStageType.Invalid;
			}
			ProcessingStageExt stage = GetProcessingStagesEx().FirstOrDefault(item => item.BatchTypeId == batch.BatchTypeId && item.ExternalId == batch.StageExternalId);
			return stage == null ? ProcessingStageType.Invalid : (ProcessingStageType)stage.Type;
		}

		public static bool IsEFormVerified()
		{
			ProcessingStageType stage = GetCurrentEFormStage();
			return stage > ProcessingStageType.Verification;
		}

		public static string GetCurrentEFormDefinitionName()
		{
			int templateId = UserSettings.CurrentEFormDefinitionId;
			Template template = GetBatchTypeTemplates(UserSettings.CurrentEFormProjectId, UserSettings.CurrentEFormBatchTypeId)
				.FirstOrDefault(item => item.Id == templateId);
			return template == null ? string.Empty : template.Name;
		}

		/// <summary>
		/// Makes a new e-form: a batch of the chosen batch type for the user, sent to processing.
		/// </summary>
		public static void CreateEForm()
		{
			string name = GetCurrentEFormDefinitionName();
			int batchId = call(service =>
			{
				var batch = new Batch { Name = name, BatchTypeId = UserSettings.CurrentEFormBatchTypeId, Priority = (int)TaskPriority.Normal, Description = string.Empty };
				int id = service.AddNewBatchExt(UserSettings.CurrentSessionId, UserSettings.CurrentEFormProjectId, batch, UserSettings.UserId);
				service.ProcessBatch(UserSettings.CurrentSessionId, id);
				return id;
			});
			currentEFormBatchId = batchId;
		}

		public static void CancelCurrentEFormTask()
		{
			int batchId = currentEFormBatchId;
			if (batchId > 0)
			{
				try
				{
					call(service => service.DeleteBatch(UserSettings.CurrentSessionId, batchId));
				}
				catch (Exception exception)
				{
					ApplicationLogger.WriteExceptionToLog(exception);
				}
			}
			currentEFormBatchId = 0;
		}

		/// <summary>
		/// The id of the available task of the current e-form's batch, or 0.
		/// </summary>
		public static int GetCurrentEFormTask()
		{
			int batchId = currentEFormBatchId;
			if (batchId <= 0)
				return 0;
			TaskListExt tasks = call(service => service.GetAvailableTasksExt(UserSettings.CurrentSessionId, UserSettings.CurrentEFormProjectId, 0, false));
			TaskExt task = (tasks == null || tasks.Tasks == null) ? null : tasks.Tasks.FirstOrDefault(item => item.BatchId == batchId);
			return task == null ? 0 : task.Id;
		}

		#endregion
	}
}
