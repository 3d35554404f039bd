/*
 * Closes an application-server session in one of two ways. With an "id" query value, it closes
 * that session through ApplicationServerWrapper and stops. Otherwise it reads a base64-encoded
 * domain, login and password and a session id from id1 to id4, or from the request body when id4
 * is absent. It then sets up a web service client with Basic or default Windows credentials and
 * closes the session if the server reports that it exists. Exceptions are logged, and any
 * impersonation started for default credentials is undone in finally.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Web;
using System.Configuration;
using System.Security.Cryptography.X509Certificates;
using System.Security.Principal;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class CloseSessionHandler : IHttpHandler
  {
    private string _domain = null;
    private string _login = null;
    private string _password = null;
    private int _sessionId;

    /// <summary>
    /// Set only when default credentials are used; ProcessRequest's finally undoes and disposes it.
    /// </summary>
    private WindowsImpersonationContext _impersonationContext = null;

    public void ProcessRequest(HttpContext context)
    {
      if (!string.IsNullOrEmpty(context.Request.QueryString["id"]))
      {
        _sessionId = int.Parse(context.Request.QueryString["id"]);
        ApplicationServerWrapper.CloseSession(_sessionId);
        return;
      }

      try
      {
        if (string.IsNullOrEmpty(context.Request.QueryString["id4"]))
        {
          parseRequestBody(context);
        }
        else
        {
          _domain = decodeBase64String(context.Request.QueryString["id1"]);
          // A single space stands for an empty domain.
          if (_domain == " ")
          {
            _domain = string.Empty;
          }
          _login = decodeBase64String(context.Request.QueryString["id2"]);
          _password = decodeBase64String(context.Request.QueryString["id3"]);
          _sessionId = int.Parse(context.Request.QueryString["id4"]);
        }

        using (var server = new WelleLiaWebServiceApiVersion2())
        {
          initialize(server, context);
          if (server.IsSessionExists(_sessionId))
          {
            server.CloseSession(_sessionId);
          }
        }
      }
      catch (Exception exception)
      {
        ApplicationLogger.WriteExceptionToLog(exception);
      }
      finally
      {
        if (_impersonationContext != null)
        {
          _impersonationContext.Undo();
          _impersonationContext.Dispose();
          _impersonationContext = null;
        }
      }
    }

    /// <summary>
    /// False, since the handler keeps per-request values in instance fields.
    /// </summary>
    public bool IsReusable
    {
      get
      {
        return false;
      }
    }

    private void parseRequestBody(HttpContext context)
    {
      string requestBody;
      using (var reader = new StreamReader(context.Request.InputStream))
      {
        requestBody = reader.ReadToEnd();
      }

      // Splitting on ':' and '.' puts the values at indexes 1, 3, 5 and 7, with a label before
      // each one. A body with fewer than eight parts throws, and the exception is logged.
      string[] parameters = requestBody.Split(":.".ToCharArray());

      _domain = decodeBase64String(parameters[1]);
      if (_domain == " ")
      {
        _domain = string.Empty;
      }
      _login = decodeBase64String(parameters[3]);
      _password = decodeBase64String(parameters[5]);
      _sessionId = int.Parse(parameters[7]);
    }

    private static string decodeBase64String(string base64String)
    {
      if (string.IsNullOrEmpty(base64String))
      {
        return string.Empty;
      }

      var data = Convert.FromBase64String(base64String);
      return System.Text.Encoding.UTF8.GetString(data);
    }

    private void initialize(WelleLiaWebServiceApiVersion2 server, HttpContext context)
    {
      validateCertificate(context);

      // An empty password selects default credentials and impersonation of the request's user, and
      // the cast then requires a Windows identity.
      bool useDefaultCredentials = _password.Length == 0;

      // The service address reuses the incoming request's scheme, followed by the host configured
      // in app settings.
      string serverUrl = context.Request.Url.Scheme + Uri.SchemeDelimiter +
                         ConfigurationManager.AppSettings[Resources.NonLocalizedResources.ApplicationServerKey];

      if (useDefaultCredentials)
      {
        server.Credentials = CredentialCache.DefaultCredentials;

        WindowsIdentity user = (WindowsIdentity)System.Web.HttpContext.Current.User.Identity;
        _impersonationContext = user.Impersonate();
      }
      else
      {
        server.UseDefaultCredentials = false;
        server.PreAuthenticate = true;
        CredentialCache cache = new CredentialCache();
        cache.Add(new Uri(serverUrl + "/"), "Basic",
                  new NetworkCredential(_login, _password, _domain));
        server.Credentials = cache;
      }

      // The external handler suffix is used only with explicit credentials and only when the
      // custom-authentication setting equals "True", ignoring case.
      if (!useDefaultCredentials &&
          Tools.AreNoCaseEqual(
            ConfigurationManager.AppSettings[Resources.NonLocalizedResources.UseCustomAuthenticationKey],
            bool.TrueString))
      {
        server.Url = serverUrl + Resources.NonLocalizedResources.WebServiceExternalHandlerSuffix;
      }
      else
      {
        server.Url = serverUrl + Resources.NonLocalizedResources.WebServiceHandlerSuffix;
      }
    }

    /// <summary>
    /// For HTTPS requests, installs a process-wide callback only when none is set already. That
    /// callback accepts only certificates with no SSL policy errors.
    /// </summary>
    private static void validateCertificate(HttpContext context)
    {
      if (Tools.AreNoCaseEqual(context.Request.Url.Scheme, Uri.UriSchemeHttps) &&
          ServicePointManager.ServerCertificateValidationCallback == null)
      {
        ServicePointManager.ServerCertificateValidationCallback = certificateIsValid;
      }
    }

    private static bool certificateIsValid(object sender,
                                           X509Certificate certificate,
                                           X509Chain chain,
                                           SslPolicyErrors errors)
    {
      return errors == SslPolicyErrors.None;
    }
  }
}
