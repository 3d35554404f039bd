/*
 * Collects the page's startup settings once, in the constructor, and exposes them through
 * properties. It reads each setting by calling the host page's gsGetAttribute script function, and
 * it reads a few values from cookies, two of which are Base64 text decrypted with AES. Boolean
 * attributes default to false when absent. Ids are parsed with int.Parse or new Guid, so a null or
 * malformed value for one of those throws and the object is never built. InitializeForFrontOffice
 * is a separate step that reads the batch ids, and SessionId and TicketId are only ever set from
 * outside.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public class GeneralInformation
	{
		public GeneralInformation()
		{
			HtmlElement body = HtmlPage.Document.Body;

			// Access top-level domain and handle internal/external access

			string applicationServerUri = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeApplicationServerUrl));
			// This must be an absolute URI; the three service URIs below are resolved relative to
			// it.
			_applicationServerUri = new Uri(applicationServerUri);
			// True only when the application server's host differs from the host the application
			// was loaded from and the ticket cookie has a non-empty value; a same-host server
			// always gives false.
			_useClientHttp = _applicationServerUri.Host != Application.Current.Host.Source.Host
				&& !string.IsNullOrEmpty(App.GetCookieValue(App.TicketCookieName, ""));

			// Both credentials fall back to empty rather than null when their cookie is missing or
			// empty, and the login split further down depends on _userDomainAndLogin never being
			// null.
			_userDomainAndLogin = string.Empty;
			// The same cookie holds two encrypted values, the domain-and-login under one key and
			// the password under the other.
			string domainCookie = App.GetCookieValue("WelleLiaTmpSts", "Key");
			if (!string.IsNullOrEmpty(domainCookie)) {
				_userDomainAndLogin = convertCookie(domainCookie);
			}

			_userPassword = string.Empty;
			string passwordCookie = App.GetCookieValue("WelleLiaTmpSts", "Val");
			if (!string.IsNullOrEmpty(passwordCookie)) {
				_userPassword = convertCookie(passwordCookie);
			}

			string useCustomAuthentication = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeUseCustomAuthentication));
			// A null or empty attribute means false; any other value must be a literal
			// Boolean.Parse accepts, such as "true" or "False", or a FormatException is thrown.
			_shouldUseCustomAuthentication = !string.IsNullOrEmpty(useCustomAuthentication) && Boolean.Parse(useCustomAuthentication);

			string useCustomFormLayout = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeUseCustomFormLayout));
			_shouldUseCustomFormLayout = !string.IsNullOrEmpty(useCustomFormLayout) && Boolean.Parse(useCustomFormLayout);

			string returnToDocView = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeReturnToDocView));
			_shouldReturnToDocView = !string.IsNullOrEmpty(returnToDocView) && Boolean.Parse(returnToDocView);

			string needEForm = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeNeedEForm));
			_needEForm = !string.IsNullOrEmpty(needEForm) && Boolean.Parse(needEForm);

			// Service URIs

			_fileServiceUri = new Uri(_applicationServerUri, _shouldUseCustomAuthentication ?
				NonLocalizedStrings.ExternalFileServiceUrl : NonLocalizedStrings.FileServiceUrl);
			_webServiceUri = new Uri(_applicationServerUri, _shouldUseCustomAuthentication ?
				NonLocalizedStrings.ExternalWebServiceUrl : NonLocalizedStrings.WebServiceUrl);
			_dbCacheServiceUri = new Uri(_applicationServerUri, _shouldUseCustomAuthentication ?
				NonLocalizedStrings.ExternalDbCacheServiceUrl : NonLocalizedStrings.DbCacheServiceUrl);

			// Database guid

			string databaseGuid = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeDatabaseGuid));
			_databaseGuid = new Guid(databaseGuid);

			// User

			string userId = (string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeUserId);
			// Unlike most text attributes, the numeric ids are parsed without HTML decoding.
			_userId = int.Parse(userId);

			// Project

			string projectId = (string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeProjectId);
			_projectId = int.Parse(projectId);

			string projectGuid = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeProjectGuid));
			_projectGuid = new Guid(projectGuid);

			_projectName = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeProjectName));

			_machineName = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeMachineName));
			_fullUserName = HttpUtility.UrlDecode(App.GetCookieValue("FCUserFullName", ""));

			// Role

			if (_needEForm) {
				_currentRole = 3;
				_currentPermissions = RolePermissions.DocumentDataModification;
			} else {
				_currentRole = int.Parse((string)HtmlPage.Window.Invoke(
					"gsGetAttribute", NonLocalizedStrings.AttributeUserRole));

				string permissionsAttribute = (string)HtmlPage.Window.Invoke(
					"gsGetAttribute", NonLocalizedStrings.AttributeRolePermissions);
				if (string.IsNullOrEmpty(permissionsAttribute)) {
					_currentPermissions = RolePermissions.None;
				} else {
					// The integer is cast to RolePermissions without checking it against defined
					// values.
					_currentPermissions = (RolePermissions)int.Parse(permissionsAttribute);
				}
			}

			// Task

			string taskId = (string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeTaskId);
			_taskId = int.Parse(taskId);

			// Stage

			string queueId = (string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeQueueId);
			// A missing queue id becomes "0", which yields the single stage id 0.
			if (queueId == null) {
				queueId = "0";
			}

			// The queue id is an underscore-separated list; empty pieces are dropped and
			// non-numeric pieces are skipped without error, so "12__x_7" gives stage ids [12, 7].
			string[] externalIds = queueId.Split("_".ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
			List<int> stageIds = new List<int>();
			foreach (string item in externalIds) {
				int stageId;
				if (int.TryParse(item, out stageId)) {
					stageIds.Add(stageId);
				}
			}
			_stageIds = stageIds.ToArray();

			// Queue ids

			string availableQueueIds = (string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeAvailableQueueIds);
			// The comma lists fill HashSets, so duplicates collapse, and "4,4,9" gives {4, 9}.
			// Unlike stage ids, a non-numeric entry here throws.
			if (!string.IsNullOrEmpty(availableQueueIds)) {
				string[] availableIds = availableQueueIds.Split(",".ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
				foreach (string id in availableIds) {
					this._availableQueueIds.Add(int.Parse(id));
				}
			}

			string enabledQueueIds = (string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeEnabledQueueIds);
			if (!string.IsNullOrEmpty(enabledQueueIds)) {
				string[] enabledIds = enabledQueueIds.Split(",".ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
				foreach (string id in enabledIds) {
					this._enabledQueueIds.Add(int.Parse(id));
				}
			}
			// separate domain and login
			string[] userDomainAndLogin = _userDomainAndLogin.Split('\\');
			Assertions.OperationValid(userDomainAndLogin.Length == 1 || userDomainAndLogin.Length == 2);
			_userDomain = string.Empty;
			_userLogin = userDomainAndLogin[0];
			if (userDomainAndLogin.Length > 1) {
				// Under custom authentication the backslash is part of the login itself, so the
				// full string, backslash included, is kept as the login and the domain stays
				// empty.
				if (_shouldUseCustomAuthentication) {
					_userDomain = string.Empty;
					_userLogin = _userDomainAndLogin;
				} else {
					_userDomain = userDomainAndLogin[0];
					_userLogin = userDomainAndLogin[1];
				}
			}

			// Pre-processing stages

			string preProcessing = (string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributePreProcessing);
			// A missing attribute gives an empty array, not null, so callers can enumerate it
			// without a check.
			if (string.IsNullOrEmpty(preProcessing)) {
				_preProcessingStages = new string[0];
			} else {
				_preProcessingStages = preProcessing.Split(",".ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
			}
		}

		/// <summary>
		/// Base64-decodes the cookie, decrypts it with 128-bit AES using key bytes Base64-decoded
		/// from NonLocalizedStrings.SessionTag, and reads the plain bytes as UTF-8. Malformed
		/// Base64 throws FormatException, and data that does not decrypt to valid padding throws
		/// when the stream is closed.
		/// </summary>
		private string convertCookie(string cookie)
		{
 			string cookieResult = string.Empty;
			byte[] cookieBuffer = Convert.FromBase64String(cookie);
			byte[] key = Convert.FromBase64String(NonLocalizedStrings.SessionTag);
			using (AesManaged aes = new AesManaged())
			{
				aes.BlockSize = 128;
				aes.KeySize = 128;
				aes.Key = key;
				aes.IV = key;
				using (ICryptoTransform tr = aes.CreateDecryptor())
				{
					using (MemoryStream ms = new MemoryStream())
					{
						CryptoStream cs = new CryptoStream(ms, tr, CryptoStreamMode.Write);
						cs.Write(cookieBuffer, 0, cookieBuffer.Length);
						// Close writes the final block and strips the padding, so the memory
						// stream is read only after it; ToArray still works on the memory stream
						// once Close has closed it too.
						cs.Flush();
						cs.Close();
						byte[] resultBuffer = ms.ToArray();
						cookieResult = System.Text.Encoding.UTF8.GetString(resultBuffer, 0, resultBuffer.Length);
					}
				}
			}
			
			return cookieResult;
		}

		/// <summary>
		/// Reads the batch and batch type ids, which the constructor does not touch; until this
		/// runs, BatchId and BatchTypeId are 0 unless set directly. Both attributes must be numeric
		/// or int.Parse throws.
		/// </summary>
		public void InitializeForFrontOffice()
		{
			// Batch

			HtmlElement body = HtmlPage.Document.Body;

			string batchId = (string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeBatchId);
			_batchId = int.Parse(batchId);

			string batchTypeId = (string)HtmlPage.Window.Invoke(
				"gsGetAttribute",
				NonLocalizedStrings.AttributeBatchTypeId);
			_batchTypeId = int.Parse(batchTypeId);
		}

		public Uri ApplicationServerUri
		{
			get { return _applicationServerUri; }
		}

		public Uri FileServiceUri
		{
			get { return _fileServiceUri; }
		}

		public Uri WebServiceUri
		{
			get { return _webServiceUri; }
		}

		public Uri DbCacheServiceUri
		{
			get { return _dbCacheServiceUri; }
		}

		public Guid DatabaseGuid
		{
			get { return _databaseGuid; }
		}

		public int UserId
		{
			get { return _userId; }
		}

		public string UserDomainAndLogin
		{
			get { return _userDomainAndLogin; }
		}

		public string UserDomain
		{
			get { return _userDomain; }
		}

		public string UserLogin
		{
			get { return _userLogin; }
		}

		public string UserPassword
		{
			get { return _userPassword; }
		}

		/// <summary>
		/// The constructor never sets this, so it reads 0 until assigned.
		/// </summary>
		public int SessionId
		{
			get { return _sessionId; }
			set { _sessionId = value; }
		}

		public int ProjectId
		{
			get { return _projectId; }
		}

		public Guid ProjectGuid
		{
			get { return _projectGuid; }
		}

		public string ProjectName
		{
			get { return _projectName; }
		}

		/// <summary>
		/// Starts as the parsed page attribute but can be overwritten later.
		/// </summary>
		public int TaskId
		{
			get { return _taskId; }
			set { _taskId = value; }
		}

		/// <summary>
		/// Neither this nor TaskExternalStageId is set by the constructor; both stay 0 until
		/// assigned.
		/// </summary>
		public int TaskStageType
		{
			get { return _taskStageType; }
			set { _taskStageType = value; }
		}

		public int TaskExternalStageId
		{
			get { return _taskStageId; }
			set { _taskStageId = value; }
		}

		/// <summary>
		/// The internal array is returned, not a copy, so changes to its elements are seen by every
		/// reader.
		/// </summary>
		public int[] StageIds
		{
			get { return _stageIds; }
		}

		/// <summary>
		/// The live set is returned, so callers that add or remove ids change the shared state.
		/// </summary>
		public HashSet<int> AvailableQueueIds
		{
			get { return _availableQueueIds; }
		}

		public HashSet<int> EnabledQueueIds
		{
			get { return _enabledQueueIds; }
		}

		public int BatchId
		{
			get { return _batchId; }
			set { _batchId = value; }
		}

		public int BatchTypeId
		{
			get { return _batchTypeId; }
			set { _batchTypeId = value; }
		}

		public string MachineName
		{
			get { return _machineName; }
		}

		/// <summary>
		/// Set only from outside; 0 until assigned.
		/// </summary>
		public int TicketId
		{
			get { return _ticketId; }
			set { _ticketId = value; }
		}

		public string FullUserName
		{
			get { return _fullUserName; }
		}

		public bool ShouldUseCustomAuthentication
		{
			get { return _shouldUseCustomAuthentication; }
		}

		public bool ShouldUseCustomFormLayout
		{
			get { return _shouldUseCustomFormLayout; }
		}

		public bool ShouldReturnToDocView
		{
			get { return _shouldReturnToDocView; }
		}

		public bool NeedEForm
		{
			get { return _needEForm; }
		}

		public int CurrentRole
		{
			get { return _currentRole; }
		}

		public RolePermissions CurrentPermissions
		{
			get { return _currentPermissions; }
		}

		public string[] PreProcessingStages
		{
			get { return _preProcessingStages; }
		}

		public bool UseClientHttp
		{
			get { return _useClientHttp; }
		}

		private bool _useClientHttp;
		private Uri _applicationServerUri;
		private Uri _fileServiceUri;
		private Uri _webServiceUri;
		private Uri _dbCacheServiceUri;
		private Guid _databaseGuid;
		private int _userId;
		private string _userDomainAndLogin;
		private string _userDomain;
		private string _userLogin;
		private string _userPassword;
		private int _sessionId;
		private int _projectId;
		private Guid _projectGuid;
		private string _projectName;
		private int _taskId;
		private int _taskStageType;
		private int _taskStageId;
		private int _batchId;
		private int _batchTypeId;
		private string _machineName;
		private int _ticketId;
		private string _fullUserName;
		private bool _shouldUseCustomAuthentication;
		private bool _shouldUseCustomFormLayout;
		private bool _shouldReturnToDocView;
		private bool _needEForm;
		private int _currentRole;
		private RolePermissions _currentPermissions;
		private int[] _stageIds;
		private string[] _preProcessingStages;

		/// <summary>
		/// Created at declaration so the constructor can add to them directly, and so they are
		/// empty rather than null when their attributes are missing.
		/// </summary>
		private HashSet<int> _availableQueueIds = new HashSet<int>();
		private HashSet<int> _enabledQueueIds = new HashSet<int>();
	}
}
