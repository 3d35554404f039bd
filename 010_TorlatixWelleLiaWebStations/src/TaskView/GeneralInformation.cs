/*
 * Gathers the settings for a task view page once, in its constructor, and exposes them as
 * properties. Most values come from host page attributes, fetched by calling the page's JavaScript
 * gsGetAttribute function, with HTML decoding for text and GUIDs. The login and password come from
 * the two parts of a cookie, each AES-decrypted by convertCookie. The custom-authentication flag
 * is parsed before the service URIs and before the domain/login split, because both depend on it.
 * Only SessionId and TicketId can change after construction.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Security.Cryptography;
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class GeneralInformation
    {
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
        private int _batchId;
        private int _batchTypeId;
        private string _machineName;
        /// <summary>
        /// The constructor never fills this, so it is 0 until it is set through TicketId.
        /// </summary>
        private int _ticketId;
        private string _fullUserName;
        private bool _shouldUseCustomAuthentication;
        private bool _shouldUseCustomFormLayout;
        private int _stageType;

        public GeneralInformation()
        {
            // ApplicationServer uri
            
            string HttpAppServerUri;
            // Every service URI below is resolved against this address.
            HttpAppServerUri = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeApplicationServerUrl));
            _applicationServerUri = new Uri(HttpAppServerUri);
            // True only when the application server's host differs from the host that served the
            // application and a ticket cookie value is present.
            _useClientHttp = _applicationServerUri.Host != Application.Current.Host.Source.Host
                        && !String.IsNullOrEmpty(App.GetCookieValue(App.TicketCookieName, ""));

            // Both credential strings default to empty when their cookie part is absent. An empty
            // login still goes through the split below as a single empty part.
            _userDomainAndLogin = string.Empty;
            string SSOCookie = App.GetCookieValue("WelleLiaTmpSts", "Key");
            if (!string.IsNullOrEmpty(SSOCookie))
            {
                _userDomainAndLogin = convertCookie(SSOCookie);
            }

            _userPassword = string.Empty;
            string SSOCookie2 = App.GetCookieValue("WelleLiaTmpSts", "Val");
            if (!string.IsNullOrEmpty(SSOCookie2))
            {
                _userPassword = convertCookie(SSOCookie2);
            }

            // Custom authentication
            string useCustomAuthentication;
            useCustomAuthentication = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeUseCustomAuthentication));
            // An empty or missing attribute means false. Any other text must be "true" or "false"
            // (case ignored), because bool.Parse throws on anything else.
            _shouldUseCustomAuthentication = !String.IsNullOrEmpty(useCustomAuthentication) && bool.Parse(useCustomAuthentication);

            string useCustomFormLayout;
            useCustomFormLayout = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeUseCustomFormLayout));
            _shouldUseCustomFormLayout = !String.IsNullOrEmpty(useCustomFormLayout) && bool.Parse(useCustomFormLayout);

            _fileServiceUri = new Uri(_applicationServerUri,
                _shouldUseCustomAuthentication ? Verification.NonLocalizedStrings.ExternalFileServiceUrl : Verification.NonLocalizedStrings.FileServiceUrl);

            _webServiceUri = new Uri(_applicationServerUri,
                _shouldUseCustomAuthentication ? Verification.NonLocalizedStrings.ExternalWebServiceUrl : Verification.NonLocalizedStrings.WebServiceUrl);

            _dbCacheServiceUri = new Uri(_applicationServerUri,
                _shouldUseCustomAuthentication ? Verification.NonLocalizedStrings.ExternalDbCacheServiceUrl : Verification.NonLocalizedStrings.DbCacheServiceUrl);

            // Database guid
            string encodedDbGuid;
            encodedDbGuid = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeDatabaseGuid));
            // new Guid throws if the decoded attribute is not a valid GUID string, which stops
            // construction.
            _databaseGuid = new Guid(encodedDbGuid);

            // User id
            string userId;
            // Numeric attributes are parsed with int.Parse and are not HTML-decoded. A missing or
            // non-numeric value throws and stops construction.
            userId = (string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeUserId);
            _userId = int.Parse(userId);

            // Session id
            string sessionId;
            sessionId = (string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeSessionId);
            _sessionId = int.Parse(sessionId);

            // Project id
            string projectId;
            projectId = (string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeProjectId);
            _projectId = int.Parse(projectId);

            // Project guid
            string encodedProjectGuid;
            encodedProjectGuid = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeProjectGuid));
            _projectGuid = new Guid(encodedProjectGuid);

            // Project name
            _projectName = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeProjectName));

            // Task id
            string taskId;
            taskId = (string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeTaskId);
            _taskId = int.Parse(taskId);

            // Batch id
            string batchId;
            batchId = (string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeBatchId);
            _batchId = int.Parse(batchId);

            // Batch type id
            string batchTypeId;
            batchTypeId = (string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeBatchTypeId);
            _batchTypeId = int.Parse(batchTypeId);

            // Machine name
            _machineName = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeMachineName));

            // Full user name
            _fullUserName = HttpUtility.UrlDecode(App.GetCookieValue("FCUserFullName", ""));

            // The stage type for the workflow task
            string stageType;
            stageType = (string)HtmlPage.Window.Invoke("gsGetAttribute", Verification.NonLocalizedStrings.AttributeStageType);
            _stageType = int.Parse(stageType);

            // User domain and login
            string[] domainAndLogin = _userDomainAndLogin.Split('\\');
            Assertions.OperationValid(domainAndLogin.Length == 1 || domainAndLogin.Length == 2);
            _userDomain = string.Empty;
            // With one part, the whole value is the login and the domain stays empty.
            _userLogin = domainAndLogin[0];
            if (domainAndLogin.Length > 1)
            {
                if (_shouldUseCustomAuthentication)
                {
                    _userDomain = string.Empty;
                    _userLogin = _userDomainAndLogin;
                }
                else
                {
                    _userDomain = domainAndLogin[0];
                    _userLogin = domainAndLogin[1];
                }
            }
        }

        /// <summary>
        /// Turns a base64 cookie part into text. The bytes are decrypted with AES-128 in
        /// AesManaged's default CBC mode with PKCS7 padding, written through a CryptoStream into a
        /// memory buffer, and read back as UTF-8. Invalid base64 throws FormatException, and bad
        /// padding throws CryptographicException when the stream closes.
        /// </summary>
        private string convertCookie(string cookie)
        {
            byte[] encriptedBytes = Convert.FromBase64String(cookie);

            byte[] _key = Convert.FromBase64String("PLACEHOLDERKEYBASE64AA==");

            string result = string.Empty;
            using ( AesManaged aes = new AesManaged() )
            {
                aes.BlockSize = 128;
                aes.KeySize = 128;
                aes.Key = _key;
                aes.IV = _key;

                using (ICryptoTransform decryptor = aes.CreateDecryptor() )
                {
                    using (var memStreamDecrypt = new MemoryStream())
                    {
                        CryptoStream decryptStream = new CryptoStream(memStreamDecrypt, decryptor, CryptoStreamMode.Write);

                        decryptStream.Write(encriptedBytes, 0, encriptedBytes.Length);
                        decryptStream.Flush();
                        // Flush alone does not process the final block. Close does, and it strips
                        // the padding, so the buffer must be read only after it; ToArray still
                        // works on the closed MemoryStream.
                        decryptStream.Close();

                        byte[] toArray = memStreamDecrypt.ToArray();
                        result = System.Text.Encoding.UTF8.GetString(toArray, 0, toArray.Length);
                    }
                }
            }

            return result;
        }

        public Uri ApplicationServerUri
        {
            get
            {
                return _applicationServerUri;
            }
        }

        public Uri FileServiceUri
        {
            get
            {
                return _fileServiceUri;
            }
        }

        public Uri WebServiceUri
        {
            get
            {
                return _webServiceUri;
            }
        }

        public Uri DbCacheServiceUri
        {
            get
            {
                return _dbCacheServiceUri;
            }
        }

        public Guid DatabaseGuid
        {
            get
            {
                return _databaseGuid;
            }
        }

        public int UserId
        {
            get
            {
                return _userId;
            }
        }

        /// <summary>
        /// Holds the decrypted value before the split, so it may still contain the backslash even
        /// when UserDomain is filled.
        /// </summary>
        public string UserDomainAndLogin
        {
            get
            {
                return _userDomainAndLogin;
            }
        }

        public string UserDomain
        {
            get
            {
                return _userDomain;
            }
        }

        public string UserLogin
        {
            get
            {
                return _userLogin;
            }
        }

        public string UserPassword
        {
            get
            {
                return _userPassword;
            }
        }

        /// <summary>
        /// Starts from the page attribute but can be set, so later code may replace it.
        /// </summary>
        public int SessionId
        {
            get
            {
                return _sessionId;
            }
            set
            {
                _sessionId = value;
            }
        }

        public int ProjectId
        {
            get
            {
                return _projectId;
            }
        }

        public Guid ProjectGuid
        {
            get
            {
                return _projectGuid;
            }
        }

        public string ProjectName
        {
            get
            {
                return _projectName;
            }
        }

        public int TaskId
        {
            get
            {
                return _taskId;
            }
        }

        public int BatchId
        {
            get
            {
                return _batchId;
            }
        }

        public int BatchTypeId
        {
            get
            {
                return _batchTypeId;
            }
        }

        public string MachineName
        {
            get
            {
                return _machineName;
            }
        }

        public int TicketId
        {
            get
            {
                return _ticketId;
            }
            set
            {
                _ticketId = value;
            }
        }

        public string FullUserName
        {
            get
            {
                return _fullUserName;
            }
        }

        public bool ShouldUseCustomAuthentication
        {
            get
            {
                return _shouldUseCustomAuthentication;
            }
        }

        public bool ShouldUseCustomFormLayout
        {
            get
            {
                return _shouldUseCustomFormLayout;
            }
        }

        public int StageType
        {
            get
            {
                return _stageType;
            }
        }

        public bool UseClientHttp
        {
            get
            {
                return _useClientHttp;
            }
        }
    }
}
