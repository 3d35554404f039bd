Namespace DataVerification

''' <summary>
''' Role types of the application server as the DataVerification helpers name them. The codes are those of the
''' role-type constants (Constants.vb) and of the station list of the account site: 1 scanning operator, 2 data
''' verification operator, 6 senior verifier, 10 administrator; custom roles are numbered from CustomRoleBase up.
''' </summary>
Public Enum RoleType
    ScanPrep = 1
    [Operator] = 2
    Expert = 6
    Administrator = 10
    Authentication = 11
    CustomOperator = 14
    CustomRoleBase = 100
End Enum

End Namespace
