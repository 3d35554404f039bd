// Role and permission names that some callers spell otherwise, pointed at SqlDBManager.RoleType:
// three roles that hold for all projects, one granted per project, the others per project and
// batch type. FCRoleId names a row of the Roles table by its Id (the administrator role is
// Id 11, as userprincipal.aspx.cs removes it).

public enum RoleNames
{
    Administrative = SqlDBManager.RoleType.Administrator,
    Security = SqlDBManager.RoleType.MonitoringOperator,
    GlobalSetup = SqlDBManager.RoleType.SettingsEditor,
    Validator = SqlDBManager.RoleType.SeniorCorrector,
    BackOffice = SqlDBManager.RoleType.Verificator,
    BackOfficeForView = SqlDBManager.RoleType.ScanningOperator,
}

public enum FCRoleType
{
    CSW = SqlDBManager.RoleType.MonitoringOperator,
    DefectTracking = SqlDBManager.RoleType.SettingsEditor,
    Chart = SqlDBManager.RoleType.ServerProcessor,
    Filter = SqlDBManager.RoleType.SeniorCorrector,
}

public enum FCRoleId
{
    Admin = 11,
}

public static class FCEnums
{
    public enum TPermWorkArea
    {
        waPermGlobal = -1,
    }

    public enum TPermAction
    {
        paPermAllActions = SqlDBManager.RoleType.Administrator,
    }
}

public static partial class FCConstants
{
    public enum SCRole
    {
        Folder = SqlDBManager.RoleType.MonitoringOperator,
        Report = SqlDBManager.RoleType.SettingsEditor,
        Item = SqlDBManager.RoleType.ServerProcessor,
        DataSource = SqlDBManager.RoleType.SeniorCorrector,
    }
}
