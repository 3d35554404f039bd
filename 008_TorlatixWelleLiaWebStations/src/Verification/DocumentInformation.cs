/*
 * Holds the identifiers and user credentials for one document being verified. The constructor
 * takes every value as a string, checks most of them with assertions, parses the numeric ones into
 * integers and stores the rest unchanged. After construction every value is read-only except
 * DocumentId, which callers can reassign.
 */
using System;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class DocumentInformation
    {
        private string _applicationServerUrl;
        private string _databaseGuid;
        private int _sessionId;
        private int _projectId;
        private string _projectGuid;
        private int _batchId;
        private int _documentId;
        
        private int _documentVersion;
        private int _taskId;
        private int _userId;
        private string _userName;
        private string _machineName;
        private string _userLogin;
        private string _userDomain;
        private string _userPassword;
        
        public DocumentInformation(
            string applicationServerUrl,
            string databaseGuid,
            string sessionId,
            string projectId,
            string projectGuid,
            string batchId,
            string documentId,

            string documentVersion,
            string taskId,
            string userId,
            string userName,
            string machineName,
            string userLogin,
            string userDomain,
            string userPassword
            )
        {
            // Each value that is parsed below, except taskId, must be non-null and non-empty here;
            // userName and machineName are not checked at all.
            Assertions.ArgumentValid(!String.IsNullOrEmpty(applicationServerUrl));
            Assertions.ArgumentValid(!String.IsNullOrEmpty(databaseGuid));
            Assertions.ArgumentValid(!String.IsNullOrEmpty(sessionId));
            Assertions.ArgumentValid(!String.IsNullOrEmpty(projectId));
            Assertions.ArgumentValid(!String.IsNullOrEmpty(projectGuid));
            Assertions.ArgumentValid(!String.IsNullOrEmpty(batchId));
            Assertions.ArgumentValid(!String.IsNullOrEmpty(documentId));
            Assertions.ArgumentValid(!String.IsNullOrEmpty(documentVersion));
            Assertions.ArgumentValid(!String.IsNullOrEmpty(userId));
            // Login, domain and password may be empty strings but not null.
            Assertions.ArgumentValid(userLogin != null);
            Assertions.ArgumentValid(userDomain != null);
            Assertions.ArgumentValid(userPassword != null);

            _applicationServerUrl = applicationServerUrl;
            _databaseGuid = databaseGuid;
            // Int32.Parse uses the current culture and allows surrounding whitespace and a leading
            // sign, so " 42 " gives 42 and "-7" gives -7; "4.2" throws FormatException and
            // anything beyond the Int32 range throws OverflowException.
            _sessionId = Int32.Parse(sessionId);
            _projectId = Int32.Parse(projectId);
            _projectGuid = projectGuid;
            _batchId = Int32.Parse(batchId);
            _documentId = Int32.Parse(documentId);

            _documentVersion = Int32.Parse(documentVersion);
            // taskId has no assertion above, so null or empty text reaches Int32.Parse directly,
            // which throws ArgumentNullException or FormatException.
            _taskId = Int32.Parse(taskId);
            _userId = Int32.Parse(userId);
            _userName = userName;
            _machineName = machineName;
            _userLogin = userLogin;
            _userDomain = userDomain;
            _userPassword = userPassword;
        }

        public string ApplicationServerUrl
        {
            get { return _applicationServerUrl; }
        }

        public string DatabaseGuid
        {
            get { return _databaseGuid; }
        }

        public int SessionId
        {
            get { return _sessionId; }
        }

        public int ProjectId
        {
            get { return _projectId; }
        }

        public string ProjectGuid
        {
            get { return _projectGuid; }
        }

        public int BatchId
        {
            get { return _batchId; }
        }

        /// <summary>
        /// The only writable value, so an instance can be pointed at another document while the
        /// session, batch and user values stay the same.
        /// </summary>
        public int DocumentId
        {
            get { return _documentId; }
            set { _documentId = value; }
        }

        public int DocumentVersion
        {
            get { return _documentVersion; }
        }

        public int TaskId
        {
            get { return _taskId; }
        }

        public int UserId
        {
            get { return _userId; }
        }

        public string UserName
        {
            get { return _userName; }
        }

        public string MachineName
        {
            get { return _machineName; }
        }

        public string UserLogin
        {
            get { return _userLogin; }
        }

        public string UserDomain
        {
            get { return _userDomain; }
        }

        public string UserPassword
        {
            get { return _userPassword; }
        }
    }
}
