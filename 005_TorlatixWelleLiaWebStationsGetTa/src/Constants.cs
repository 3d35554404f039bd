/*
 * Names of the host page attributes the client reads, and the lowest scanning plugin version
 * App.initPlugin will use.
 */
namespace Torlatix.WelleLia.WebStations.GetTask
{
  public static class Constants
  {
    public const string ProjectNameAttribute = "projectName";
    public const string UserNameAttribute = "userName";
    public const string FullUserNameAttribute = "fullUserName";
    public const string ProjectIdAttribute = "projectId";
    public const string ApplicationServerUrlAttribute = "applicationServerUrl";
    public const string UseCustomAuthenticationAttribute = "useCustomAuthentication";
    public const string ProjectGuidAttribute = "projectGuid";
    public const string UserMachineAttribute = "userMachine";
    public const string UserIdAttribute = "userId";
    public const string LanguageAttribute = "curLanguage";

    public const string TagAttribute = "tag";

    /// <summary>
    /// initPlugin leaves the plugin unused when ScanPlugin_getVersion reports less than this, for
    /// example 67.
    /// </summary>
    public static int NeedPluginVersion = 68;
  }
}
