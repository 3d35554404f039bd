/*
 * Builds a web service client for one request to the application server. CreateInitializer runs
 * three steps in order: it adds a certificate check for HTTPS, points the client at one of two
 * handler URLs with cookies and credentials taken from UserSettings, and impersonates the
 * request's Windows user when the Windows login value is in use. Deinitialize ends the
 * impersonation. When the UseAuthenticationTicket setting is true, it also copies the server's
 * ticket cookie back into UserSettings, and then it disposes the client. All of these steps read
 * HttpContext.Current.
 */
using System;
using System.Configuration;
using System.Net;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.Security.Principal;
using System.Web;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class WebServiceInitializer
    {
        /// <summary>
        /// Private, so an instance can only be obtained through CreateInitializer, already set up.
        /// </summary>
        private WebServiceInitializer()
        {
        }
        private WindowsImpersonationContext _impersonationContext;
        private WelleLiaWebServiceApiVersion2 _service = new WelleLiaWebServiceApiVersion2();

        public static WebServiceInitializer CreateInitializer()
        {
            WebServiceInitializer initializer = new WebServiceInitializer();
            initializer.initialize();
            return initializer;
        }

        /// <summary>
        /// A null argument does nothing, so callers can pass in whatever they hold, including an
        /// instance that was never created.
        /// </summary>
        public static void Deinitialize(WebServiceInitializer initializer)
        {
            if (initializer != null)
            {
                initializer.deinitialize();
            }
        }

        public WelleLiaWebServiceApiVersion2 Service
        {
            get
            {
                return _service;
            }
        }

        private void initialize()
        {
            validateCertificate();
            initService();
            impersonate();
        }

        private void deinitialize()
        {
            // Undoes the _impersonationContext impersonation.
            if (_impersonationContext != null)
            {
                _impersonationContext.Undo();
                _impersonationContext.Dispose();
            }

            // The ticket cookie is read before Dispose so that a ticket the server set during the
            // calls survives in UserSettings.AuthTicket. The server URI is built the same way
            // initService builds it, so the lookup covers the cookies that initService stored.
            if (_service != null)
            {
                if (Boolean.TrueString.Equals(ConfigurationManager.AppSettings["UseAuthenticationTicket"], StringComparison.OrdinalIgnoreCase))
                {
                    string applicationServer = HttpContext.Current.Request.Url.Scheme + Uri.SchemeDelimiter + ConfigurationManager.AppSettings[NonLocalizedResources.ApplicationServerKey];
                    CookieCollection cookies = _service.CookieContainer.GetCookies(new Uri(applicationServer));
                    foreach (Cookie ticketCookie in cookies)
                    {
                        // The name comparison is case-sensitive. If more than one cookie matches,
                        // the last one found is the value kept.
                        if (ticketCookie.Name.Equals(UserSettings.AuthTicketCookieName, StringComparison.Ordinal))
                        {
                            UserSettings.AuthTicket = ticketCookie.Value;
                        }
                    }
                }

                _service.Dispose();
            }
        }

        private void validateCertificate()
        {
            // The callback is set process-wide on ServicePointManager, and only when no callback
            // exists yet. It then applies to every HTTPS connection the process makes, and a
            // callback already in place is left as it is.
            if (HttpContext.Current.Request.Url.Scheme.Equals(Uri.UriSchemeHttps,
                    StringComparison.OrdinalIgnoreCase) &&
                    ServicePointManager.ServerCertificateValidationCallback == null)
            {
                ServicePointManager.ServerCertificateValidationCallback = new RemoteCertificateValidationCallback(certificateIsValid);
            }
        }

        /// <summary>
        /// A server certificate is accepted only when no SSL policy error was reported.
        /// </summary>
        private bool certificateIsValid(object sender, X509Certificate certificate, X509Chain chain,
            SslPolicyErrors errors)
        {
            return errors == SslPolicyErrors.None;
        }

        private void initService()
        {
            // A login equal to this exact string selects Windows authentication.
            bool windowsAuthentication = UserSettings.UserLogin == "system{/*WinAuthUserName*/}metsys";
            string applicationServer = HttpContext.Current.Request.Url.Scheme + Uri.SchemeDelimiter + ConfigurationManager.AppSettings[NonLocalizedResources.ApplicationServerKey];

            // The plain handler suffix is used for the Windows login, or when the custom
            // authentication setting is not judged equal to "True". Otherwise the external handler
            // suffix is used.
            if (windowsAuthentication || !Tools.AreNoCaseEqual(ConfigurationManager.AppSettings[NonLocalizedResources.UseCustomAuthenticationKey], Boolean.TrueString))
                _service.Url = applicationServer + NonLocalizedResources.WebServiceHandlerSuffix;
            else
                _service.Url = applicationServer + NonLocalizedResources.WebServiceExternalHandlerSuffix;

            // Each instance gets a new container, so cookies set for one request are never shared
            // with another.
            _service.CookieContainer = new CookieContainer();

            _service.CookieContainer.SetCookies(new Uri(applicationServer),
                "WelleLiaTmpClip=" + HttpContext.Current.Request.UserHostAddress);

            // set up authentication tickets as cookies
            if (!String.IsNullOrEmpty(UserSettings.AuthTicket))
            {
                // The order of precedence is stored ticket, then custom ticket, then Windows
                // login, then Basic credentials. The first one that applies returns.
                _service.Credentials = CredentialCache.DefaultCredentials;
                _service.CookieContainer.SetCookies(new Uri(applicationServer),
                    UserSettings.AuthTicketCookieName + "=" + UserSettings.AuthTicket);
                return;
            }
            if (!String.IsNullOrEmpty(UserSettings.CustomAuthTicket))
            {
                _service.Credentials = CredentialCache.DefaultCredentials;
                _service.CookieContainer.SetCookies(new Uri(applicationServer),
                    UserSettings.CustomAuthTicketCookieName + "=" + UserSettings.CustomAuthTicket);
                return;
            }
            if (windowsAuthentication)
            {
                _service.Credentials = CredentialCache.DefaultCredentials;
                return;
            }

            string domain = String.Empty;
            string userName = UserSettings.UserLogin;
            int indexOfBackSlash = userName.IndexOf('\\');
            if (indexOfBackSlash != -1)
            {
                domain = userName.Substring(0, indexOfBackSlash);
                userName = userName.Substring(indexOfBackSlash + 1);
            }
            _service.UseDefaultCredentials = false;
            _service.PreAuthenticate = true;

            CredentialCache cache = new CredentialCache();
            // The Basic credential is stored under the server URI plus "/" and is used only for
            // the Basic scheme at that prefix.
            cache.Add(new Uri(applicationServer + "/"), "Basic", new NetworkCredential(userName, UserSettings.UserPassword, domain)
            );
            _service.Credentials = cache;

        }

        private void impersonate()
        {
            bool windowsAuthentication = UserSettings.UserLogin == "system{/*WinAuthUserName*/}metsys";
            // In every other case _impersonationContext stays null, so deinitialize has no
            // impersonation to undo.
            if (!windowsAuthentication ||
                !(HttpContext.Current.User.Identity is WindowsIdentity))
            {
                return;
            }

            WindowsIdentity AppPoolCurrentUser = (WindowsIdentity)HttpContext.Current.User.Identity;

            // This runs last, after the client is configured. The thread then acts as the request
            // user until deinitialize calls Undo.
            _impersonationContext = AppPoolCurrentUser.Impersonate();
        }
    }
}
