/*
 * Collects the user's identity, the service endpoints and the verification-task context once, in
 * the constructor. The values come from browser cookies and from page attributes read through the
 * page's gsGetAttribute script function. Login and password are Base64 cookie subkeys that
 * convertCookie decrypts with AES. The other values are URL- or HTML-decoded and then parsed into
 * ints, a GUID, URIs or booleans. Read-only properties expose the results, while the batch,
 * session, ticket and comment properties start empty or zero and are assigned by callers later. A
 * parsing or decryption failure throws out of the constructor, so no partly built instance is
 * returned.
 */
using System;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Browser;
using System.Net.Browser;
using System.Security.Cryptography;
using System.IO;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public class TaskInformation
    {
        /// <summary>
        /// Reads everything eagerly, so every required cookie and page attribute must already be
        /// present when the object is created.
        /// </summary>
        public TaskInformation()
        {
            object pageBody = HtmlPage.Document.Body;

            // Deserialize all parameters.

            _userLogin = string.Empty;
            // Both credentials are subkeys, Key and Val, of the same cookie. A missing or empty
            // subkey leaves the field as an empty string and skips convertCookie.
            string tmpUserLogin = App.GetCookieValue("WelleLiaTmpSts", "Key");
            if (!String.IsNullOrEmpty(tmpUserLogin))
                _userLogin = convertCookie(tmpUserLogin);

            _userPassword = string.Empty;
            string tmpUserPassword = App.GetCookieValue("WelleLiaTmpSts", "Val");
            if (!String.IsNullOrEmpty(tmpUserPassword))
                _userPassword = convertCookie(tmpUserPassword);


            // The full-name cookie is URL-decoded, unlike the page attributes below, which are
            // HTML-decoded.
            string encodedFullName = App.GetCookieValue("FCUserFullName", "");
            _fullUserName = HttpUtility.UrlDecode(encodedFullName);

            // Each Invoke calls the page's gsGetAttribute script function with an attribute name
            // and casts the result to string. Int32.Parse throws on a null or non-numeric value,
            // so the user ID is required.
            string userIdString = (string)HtmlPage.Window.Invoke(GetAttributeMethodName, UserIdAttribute);
            _userId = Int32.Parse(userIdString);

            string userRoleString = (string)HtmlPage.Window.Invoke(GetAttributeMethodName, UserRoleAttribute);
            // The role is optional: a null, empty or non-numeric value falls back to 2, which
            // overwrites the zero that a failed TryParse leaves in the field.
            if (String.IsNullOrEmpty(userRoleString) ||
                !Int32.TryParse(userRoleString, out _userRole))
                _userRole = 2;

            string encodedMachineName = (string)HtmlPage.Window.Invoke(GetAttributeMethodName, UserMachineAttribute);
            _machineName = HttpUtility.HtmlDecode(encodedMachineName);

            string fileServiceUrl = (string)HtmlPage.Window.Invoke(GetAttributeMethodName, FileServiceUrlAttribute);
            // Both service URLs must decode to absolute URIs, since the Uri constructor throws on
            // null or relative text.
            _fileServiceUri = new Uri(HttpUtility.HtmlDecode(fileServiceUrl));

            string webServiceUrl = (string)HtmlPage.Window.Invoke(GetAttributeMethodName, WebServiceUrlAttribute);
            _webServiceUri = new Uri(HttpUtility.HtmlDecode(webServiceUrl));

            // Boolean.Parse accepts only true or false, ignoring case and surrounding whitespace,
            // and throws on anything else, including a missing attribute.
            bool useCustomAuthentication = Boolean.Parse((string)HtmlPage.Window.Invoke(GetAttributeMethodName, UseCustomAuthenticationAttribute));
            _shouldUseCustomAuthentication = useCustomAuthentication;

            // Direct HTTP is chosen only when the web service is on a different host from the one
            // that served the application and a ticket cookie is present. For example, app on host
            // A, service on host B and a ticket set gives true, while matching hosts give false
            // whatever the cookie holds.
            _useClientHttp = (_webServiceUri.Host != Application.Current.Host.Source.Host) && (!String.IsNullOrEmpty(App.GetCookieValue(App.TicketCookieName, "")));

            string projectId = (string)HtmlPage.Window.Invoke(GetAttributeMethodName, ProjectIdAttribute);
            _projectId = Int32.Parse(projectId);

            string projectGuid = (string)HtmlPage.Window.Invoke(GetAttributeMethodName, ProjectGuidAttribute);
            // The Guid constructor throws unless the attribute is in a recognised GUID format.
            _projectGuid = new Guid(projectGuid);

            string encodedProjectName = (string)HtmlPage.Window.Invoke(GetAttributeMethodName, ProjectNameAttribute);
            _projectName = HttpUtility.HtmlDecode(encodedProjectName);

            string taskId = (string)HtmlPage.Window.Invoke(GetAttributeMethodName, TaskIdAttribute);
            _taskId = Int32.Parse(taskId);

            // Unlike the other flags this one is optional: null or empty means false, but any
            // other text must still parse as a boolean.
            string returnToDocViewString = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke(GetAttributeMethodName, ReturnToDocViewAttribute));
            _shouldReturnToDocView = !String.IsNullOrEmpty(returnToDocViewString) && Boolean.Parse(returnToDocViewString);
        }

        /// <summary>
        /// Turns a cookie value back into text. The Base64 text is decoded to ciphertext, decrypted
        /// with AES using the bytes of the SessionTag resource as both key and IV, and the
        /// plaintext is read as UTF-8. Because KeySize is 128, the resource must decode to exactly
        /// 16 bytes, or assigning Key fails. Malformed Base64 or bad padding also throws, and the
        /// exception reaches the constructor.
        /// </summary>
        private string convertCookie(string cookie)
        {
            // Decode ticket from Base64 string.
            byte[] bytesTicket = Convert.FromBase64String(cookie);

            string sInitVectorBase64 = NonLocalizedStrings.SessionTag;
                      
            byte[] bytesIV = Convert.FromBase64String(sInitVectorBase64);

            string userLoginOrPassword = String.Empty;
            using (var cryptoPrv = new AesManaged())
            {
                // Set important AES algorithm parameters.
                cryptoPrv.BlockSize = 128;
                cryptoPrv.KeySize = 128;
                cryptoPrv.Key = bytesIV;
                cryptoPrv.IV = bytesIV;

                using (ICryptoTransform decryptor = cryptoPrv.CreateDecryptor())
                using (MemoryStream msDecrypt = new MemoryStream())
                {
                    // Create the stream to decode the ticket.
                    using (CryptoStream csDecrypt = new CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Write))
                    {
                        // In Write mode the ciphertext is pushed through the decryptor into
                        // msDecrypt. Flush alone does not finish the last block; Close writes the
                        // final block and removes padding, so it must come before reading.
                        // MemoryStream.ToArray still works after the CryptoStream closes its
                        // underlying stream.
                        csDecrypt.Write(bytesTicket, 0, bytesTicket.Length);
                        csDecrypt.Flush();
                        csDecrypt.Close();

                        // Read the decoded data.
                        byte[] decryptedBytes = msDecrypt.ToArray();
                        userLoginOrPassword = Encoding.UTF8.GetString(decryptedBytes, 0, decryptedBytes.Length);
                    }
                }
            }

            return userLoginOrPassword;
        }

        /// <summary>
        /// User name
        /// </summary>
        public string UserLogin
        {
            get { return _userLogin; }
        }
        /// <summary>
        /// Filled from the decrypted cookie in the constructor; empty when the cookie subkey is
        /// absent.
        /// </summary>
        private string _userLogin;

        public string UserPassword
        {
            get { return _userPassword; }
        }
        private string _userPassword;

        // Полное имя пользователя.
        public string FullUserName
        {
            get { return _fullUserName; }
        }
        private string _fullUserName;

        /// <summary>
        /// Current user ID.
        /// </summary>
        public int UserId
        {
            get { return _userId; }
        }
        private int _userId;

        /// <summary>
        /// Роль текущего пользователя. Возможные значения см. в классе
        /// UserRoles.
        /// </summary>
        public int UserRole
        {
            get { return _userRole; }
        }
        /// <summary>
        /// Parsed from the page attribute, defaulting to 2 when it is absent or non-numeric.
        /// </summary>
        private int _userRole;


        public string MachineName
        {
            get { return _machineName; }
        }
        private string _machineName;

        public Uri FileServiceUri
        {
            get { return _fileServiceUri; }
        }
        private Uri _fileServiceUri;

        public Uri WebServiceUri
        {
            get { return _webServiceUri; }
        }
        private Uri _webServiceUri;

        public bool ShouldUseCustomAuthentication
        {
            get { return _shouldUseCustomAuthentication; }
        }
        private bool _shouldUseCustomAuthentication;

        public int ProjectId
        {
            get { return _projectId; }
        }
        private int _projectId;

        public Guid ProjectGuid
        {
            get { return _projectGuid; }
        }
        private Guid _projectGuid;

        public string ProjectName
        {
            get { return _projectName; }
        }
        private string _projectName;

        /// <summary>
        /// ID задания на верификацию.
        /// </summary>
        public int TaskId
        {
            get { return _taskId; }
            // Starts from the taskId attribute but callers may replace it. The other settable
            // properties below are never filled in by this class itself.
            set { _taskId = value; }
        }
        private int _taskId;

        public int SessionId
        {
            get { return _sessionId; }
            set { _sessionId = value; }
        }
        private int _sessionId;

        /// <summary>
        /// ID верифицируемой пачки.
        /// </summary>
        public int BatchId
        {
            get { return _batchId; }
            set { _batchId = value; }
        }
        private int _batchId;

        /// <summary>
        /// Имя верифицируемой пачки.
        /// </summary>
        public string BatchName
        {
            get { return _batchName; }
            set { _batchName = value; }
        }
        /// <summary>
        /// Starts as an empty string so readers get empty rather than null before a caller assigns
        /// a batch.
        /// </summary>
        private string _batchName = string.Empty;

        public string TaskComment
        {
            get { return _taskComment; }
            set { _taskComment = value; }
        }
        private string _taskComment = string.Empty;

        public int TicketId
        {
            get { return _ticketId; }
            set { _ticketId = value; }
        }
        private int _ticketId;

        public bool HideAreaWithoutVerificationData
        {
            get { return _hideAreaWithoutVerificationData; }
            set { _hideAreaWithoutVerificationData = value; }
        }
        private bool _hideAreaWithoutVerificationData;

        /// <summary>
        /// Используется вместо WCF при обращении на удаленный сервер.
        /// </summary>
        public bool UseClientHttp
        {
            get { return _useClientHttp; }
        }
        private bool _useClientHttp;

        public bool ShouldReturnToDocView
        {
            get { return _shouldReturnToDocView; }
        }
        private bool _shouldReturnToDocView;

        /// <summary>
        /// Name of the page script function that every attribute lookup in the constructor invokes;
        /// the constants below name the attributes.
        /// </summary>
        private const string GetAttributeMethodName = "gsGetAttribute";

        private const string UserLoginAttribute = "login";
        private const string UserDomainAttribute = "domain";
        private const string UserPasswordAttribute = "tag";
        private const string FullUserNameAttribute = "fullUserName";
        private const string UserIdAttribute = "userId";
        private const string UserRoleAttribute = "userRole";
        private const string UserMachineAttribute = "machineName";
        private const string FileServiceUrlAttribute = "fileServiceUrl";
        private const string WebServiceUrlAttribute = "webServiceUrl";
        private const string UseCustomAuthenticationAttribute = "useCustomAuthentication";
        private const string ProjectIdAttribute = "projectId";
        private const string ProjectGuidAttribute = "projectGuid"; // GUID of a project on FSS and FDB servers.
        private const string ProjectNameAttribute = "projectName";
        private const string TaskIdAttribute = "taskId";
        private const string ReturnToDocViewAttribute = "returnToDocView";
    }
}
