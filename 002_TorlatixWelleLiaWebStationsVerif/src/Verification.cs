/*
 * Provides shared helpers for the verification web station pages and a role descriptor that can be
 * stored as a string. Tools handles page errors by storing the exception in the session and
 * transferring to an error page, and sets thread cultures from UserSettings. It also maps enum
 * values to localized names, and appends or checks a URL token parameter. Every token method first
 * consults UseHashedPageAccess, which returns false, so each takes its early exit. RoleProperties
 * holds a role's type, name and permission flags and round-trips them through a space-separated
 * string via Serialize and Deserialize.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
#region Localization
using System.Resources;
#endregion
using System.Security.Cryptography;
using System.Security.Principal;
using System.Text;
using System.Threading;
using System.Web;
using System.Web.Caching;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
  #region Tools class
  public static class Tools
  {
    #region Provide event handlers

    /// <summary>
    /// Generic error processing handler
    /// </summary>
    /// <remarks>
    /// Is intended to be called from web-page Page_Error event.
    /// </remarks>
    public static void Page_Error(object sender, EventArgs e)
    {
      if (HttpContext.Current is null || HttpContext.Current.Server is null)
        return;

      // The error is stored in session before ClearError so the error page can still read it after
      // the transfer; without a session it is only cleared.
      Exception error = HttpContext.Current.Server.GetLastError();
      if (error != null)
      {
        if (HttpContext.Current.Session != null)
          HttpContext.Current.Session["LastServerError"] = error;
        HttpContext.Current.Server.ClearError();
        // Server.Transfer hands the current request to the error page on the server side, so the
        // browser URL does not change.
        HttpContext.Current.Server.Transfer(NonLocalizedResources.ServerErrorPagePath);
      }
    }
    #endregion //Provide event handlers
    #region Arguments checking methods

    /// <summary>
    /// Throws ArgumentException when condition false
    /// </summary>
    /// <param name="condition">Condition to assert</param>
    /// <param name="message">Message exception to throw</param>
    /// <exception cref="ArgumentException">When condition false</exception>
    public static void ArgumentAssert(bool condition, string message)
    {
      if(!condition)
        throw new ArgumentException(message);
    }

    /// <summary>
    /// Throws ArgumentException when condition false
    /// </summary>
    /// <param name="condition">Condition to assert</param>
    /// <exception cref="ArgumentException">When condition false</exception>
    public static void ArgumentAssert(bool condition)
    {
      // Uses an empty message, so callers get an ArgumentException with no explanatory text.
      ArgumentAssert(condition, String.Empty);
    }
    #endregion //Arguments checking methods

    public static bool AreNoCaseEqual(string string1, string string2)
    {
      // Ordinal comparison ignoring case; two nulls compare equal, and null against any non-null
      // string is unequal.
      return String.Equals(string1, string2, StringComparison.OrdinalIgnoreCase);
    }

    /// <summary>
    /// Sets current thread user interface language/ culture.
    /// </summary>
    /// <remarks>Should be called on every page to set user-defined UI language</remarks>
    public static void SetUserLanguage()
    {
      string newInterfaceLanguage = UserSettings.UserLanguage;
      // The UI culture drives which resource strings are loaded and may be a neutral culture such
      // as zh-Hans.
      Thread.CurrentThread.CurrentUICulture = new CultureInfo(newInterfaceLanguage);

      // CurrentCulture is built with CreateSpecificCulture because it governs number and date
      // formatting; the neutral zh-Hans is explicitly replaced by zh-CN, and any other language is
      // passed through unchanged.
      string culture = AreNoCaseEqual(newInterfaceLanguage, "zh-Hans") ? "zh-CN" : newInterfaceLanguage;
      Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(culture);
    }

    #region Public formatting functions

    public static string GetStageName(int stageType)
    {
      // Guards the cast below so an undefined integer yields an empty string instead of being used
      // as a dictionary key.
      if (!Enum.IsDefined(typeof(ProcessingStageType), stageType))
        return string.Empty;
      return ProcessingStageTypeNames[(ProcessingStageType)stageType];
    }
    #endregion // Public formatting functions

    #region Secure access

    public static string AddTokenToUrl(string url)
    {
      if (!UseHashedPageAccess())
        return url;
      // Chooses '&' when the URL already has a query string, e.g. "page.aspx?id=3" becomes
      // "page.aspx?id=3&hash=<token>".
      string result = url + (url.IndexOf("?") >= 0 ? "&" : "?");
      result += UserTokenParameter + "=" + UserSettings.UserToken;
      return result;
    }

    public static bool CheckToken(HttpRequest request)
    {
      // sometimes CheckToken is executed twice for get request (logon and password page)
      if (request.HttpMethod == "POST")
        return true;
      
      if (!UseHashedPageAccess())
        return true;

      string requestToken = request.QueryString[UserTokenParameter];
      // A missing query parameter gives null, which never equals the user token, so the check
      // fails.
      return UserSettings.UserToken.Equals(requestToken, StringComparison.OrdinalIgnoreCase);
    }

    public static string GenerateUniqueUserToken()
    {
      if (!UseHashedPageAccess())
        return "";

      // Each random part is 0 to 9999 and is written without leading zeros, so the plain token
      // varies from 3 to 12 digits.
      var number1 = GetSecureRandomNumber() % 10000;

      var number2 = GetSecureRandomNumber() % 10000;

      // Example: 42, tick remainder 1234 and 7 give "4212347".
      var plainToken = number1.ToString() +
        (DateTime.Now.Ticks % 10000).ToString() +
        number2.ToString();
      plainToken = encodeString(plainToken);
      // Continuing the example, 7 characters encode as 14 UTF-16 bytes, giving a 20-character
      // Base64 string. Removing the first 3 characters and the last one leaves 16.
      if (plainToken.Length > 8)
        plainToken = plainToken.Substring(3, plainToken.Length - 4);
      return plainToken;
    }

    /// <summary>
    /// Returns non-negative cryptographically strong random number
    /// </summary>
    private static int GetSecureRandomNumber()
    {
      byte[] bytes = new byte[4];
      using (var generator = new RNGCryptoServiceProvider())
        generator.GetBytes(bytes);
      // Masking with int.MaxValue clears the sign bit, so the result lies in 0 to int.MaxValue.
      return BitConverter.ToInt32(bytes, 0) & int.MaxValue;
    }

    /// <summary>
    /// Encodes string
    /// </summary>
    /// <param name="plainString">string for encoding</param>
    /// <returns></returns>
    private static string encodeString(string plainString)
    {
      if (String.IsNullOrEmpty(plainString))
        return String.Empty;
      // Base64 output contains only letters, digits, '+', '/' and '=', so HtmlEncode leaves it
      // unchanged.
      byte[] initialArray = Encoding.Unicode.GetBytes(plainString);
      string base64String = Convert.ToBase64String(initialArray);
      return HttpUtility.HtmlEncode(base64String);
    }

    public static bool UseHashedPageAccess()
    {
      return false;
    }
    #endregion

    /// <summary>
    /// Resource strings are read once, when the Tools type is initialized, and the dictionary is
    /// not refreshed afterward. Invalid maps to an empty label.
    /// </summary>
    public static readonly Dictionary<TaskPriority, string> PriorityNames =
      new Dictionary<TaskPriority, string>
      {
        {TaskPriority.Highest, GlobalResources.HighestPriority},
        {TaskPriority.High, GlobalResources.HighPriority},
        {TaskPriority.Normal, GlobalResources.NormalPriority},
        {TaskPriority.Low, GlobalResources.LowPriority},
        {TaskPriority.Lowest, GlobalResources.LowestPriority},
        {TaskPriority.Invalid, String.Empty}
      };
    /// <summary>
    /// GetStageName looks up this table. Processed has an empty name, so it renders as blank like
    /// an undefined stage.
    /// </summary>
    public static readonly Dictionary<ProcessingStageType, string> ProcessingStageTypeNames =
      new Dictionary<ProcessingStageType, string>
      {
        {ProcessingStageType.Any, GlobalResources.AnyQueue},
        {ProcessingStageType.Rescanning, GlobalResources.RescanQueue},
        {ProcessingStageType.Recognition, GlobalResources.RecognitionQueue},
        {ProcessingStageType.DocumentAssembly, GlobalResources.DocAssemblyQueue},
        {ProcessingStageType.DataVerification, GlobalResources.DataVerificationQueue},
        {ProcessingStageType.Verification, GlobalResources.VerificationQueue},
        {ProcessingStageType.BatchIntegrity, GlobalResources.BatchIntegrityQueue},
        {ProcessingStageType.ExportConfirmation, GlobalResources.ExportConfirmQueue},
        {ProcessingStageType.Export, GlobalResources.ExportQueue},
        {ProcessingStageType.Processed, String.Empty},
        {ProcessingStageType.Exceptions, GlobalResources.ExceptionsQueue}
      };
    /// <summary>
    /// Keys use the default case-sensitive comparer, so "id" does not match "ID".
    /// </summary>
    public static readonly Dictionary<string, TaskListColumn> ColumnSortNames =
      new Dictionary<string, TaskListColumn>
      {
        {"ID", TaskListColumn.Id},
        {"Priority", TaskListColumn.Priority},
        {"Comment", TaskListColumn.Comment},
        {"Time", TaskListColumn.Time},
        {"BatchId", TaskListColumn.BatchId},
        {"Queue", TaskListColumn.Queue},
        {"UserId", TaskListColumn.UserId},
        {"BatchName", TaskListColumn.BatchName},
        {"ModificationTime", TaskListColumn.ModificationTime}
      };

    /// <summary>
    /// Query-string key shared by AddTokenToUrl and CheckToken; it is a mutable static, so changing
    /// it affects both.
    /// </summary>
    public static string UserTokenParameter = "hash";
  }
  #endregion

  #region Provide role properties
  /// <summary>
  /// ID is not part of the serialized form, so a role rebuilt by Deserialize always has ID -1.
  /// </summary>
  public class RoleProperties
  {
    private const string Separator = " ";

    public RoleProperties(int type, string name, int permissions, int id = -1)
    {
      ID = id;
      _type = type;
      _name = name;
      _permissions = (RolePermissions)permissions;
    }

    public int ID { get; private set; }
    public int Type { get { return _type; } }
    public string Name { get { return _name; } }
    public RolePermissions Permissions { get { return _permissions; } }

    public bool HasAnyPermission(RolePermissions permissions)
    {
      // With an empty mask this returns false.
      return (_permissions & permissions) != 0;
    }

    public bool HasAllPermissions(RolePermissions permissions)
    {
      // With an empty mask this returns true, since every requested bit (none) is present.
      return (_permissions & permissions) == permissions;
    }

    /// <summary>
    /// Packs this instance of role into single string for future parsing
    /// </summary>
    public string Serialize()
    {
      // Example: type 2, permissions 5 and name "Data Entry" give "2 5 Data Entry". The name may
      // contain spaces because it is the final field.
      return
        _type + Separator +
        (int)_permissions + Separator +
        _name;
    }

    /// <summary>
    /// Constructs new instance of RoleProperties type
    /// </summary>
    /// <param name="roleString">Role in form of Serialize result</param>
    public static RoleProperties Deserialize(string roleString)
    {
      if (string.IsNullOrEmpty(roleString))
        return null;

      int nextSepPos = roleString.IndexOf(Separator);
      // A position of 0 means a leading space and an empty type field; -1 means no separator. Both
      // are rejected.
      if (nextSepPos <= 0)
        return null;
      int type;
      if (!int.TryParse(roleString.Substring(0, nextSepPos), out type))
        return null;

      int curSepPos = nextSepPos;
      nextSepPos = roleString.IndexOf(Separator, curSepPos + 1);
      if (nextSepPos <= 0)
        return null;
      int permissions;
      // The length includes the separator after the number; int.TryParse with default styles
      // accepts that trailing space. For "2 5 Data Entry" this parses "5 ".
      if (!int.TryParse(roleString.Substring(curSepPos + 1, nextSepPos - curSepPos), out permissions))
        return null;

      // Everything after the second separator is the name, including further spaces; "2 5 " yields
      // an empty name.
      return new RoleProperties(type, roleString.Substring(nextSepPos + 1), permissions);
    }

    private int _type;
    private string _name;
    private RolePermissions _permissions;
  }
  #endregion
}
