// Role and permission names that some callers spell otherwise, pointed at SqlDBManager.RoleType:
// three roles that hold for all projects, one granted per project, the others per project and
// batch type. FCRoleId names the row of the Roles table that both principal pages leave out
// by its Id (11, as userprincipal.aspx.cs removes it).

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
    CSW = SqlDBManager.RoleType.Administrator,
    DefectTracking = SqlDBManager.RoleType.MonitoringOperator,
    Chart = SqlDBManager.RoleType.SettingsEditor,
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
        Folder = SqlDBManager.RoleType.Administrator,
        Report = SqlDBManager.RoleType.MonitoringOperator,
        Item = SqlDBManager.RoleType.SettingsEditor,
        DataSource = SqlDBManager.RoleType.SeniorCorrector,
    }
}
