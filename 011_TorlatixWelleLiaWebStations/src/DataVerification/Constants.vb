Namespace DataVerification

Public Module Constants

#Region "Delimiters"

    ''' <summary>
    ''' Data placed in these strings must not contain the delimiter itself, or it would be split
    ''' into extra parts.
    ''' </summary>
    Public Const ProjectStringDelimiter As String = "<>" 'The delimiter of data in a project configuration string.
    Public Const SessionStringDelimiter As String = "&&" 'The delimiter of data in a session data string.

#End Region

#Region "Messages"

    ''' <summary>
    ''' Key strings must match exactly wherever the same entry is stored and read.
    ''' </summary>
    Public Const UpdateData As String = "UpdateData" 'The key for the saved data about updated documents list.
    Public Const StartVerification As String = "StartVerification" 'The key that is used to check whether this is a "Start verification" command.
    Public Const LastServerError As String = "LastServerError" 'The key for the error returned from the Application Server.

#End Region

#Region "XML attributes"
    ''' <summary>
    ''' XML attribute names are case-sensitive, so these strings must match the written XML exactly.
    ''' </summary>
    Public Const ProjectNameAttribute As String = "projectName" 'The XML attribute for project name.
    Public Const UserNameAttribute As String = "userName" 'The XML attribute for user name.
    Public Const ProjectIdAttribute As String = "projectId" 'The XML attribute for project ID.
    Public Const BatchIdAttribute As String = "batchId" 'The XML attribute for batch ID.
    Public Const TaskIdAttribute As String = "taskId" 'The XML attribute for task ID.
    Public Const TaskCommentAttribute As String = "taskComment" 'The XML attribute for task comment.
    Public Const ApplicationServerUrlAttribute As String = "applicationServer" 'The XML attribute for the application server URL.
    Public Const SessionIdAttribute As String = "sessionId" 'The XML attribute for session ID.
    Public Const ProjectGuidAttribute As String = "projectGuid" 'The XML attribute for project GUID.
#End Region

#Region "Errors"

    Public Const ErrorDuringOpenProject As String = "ErrorDuringOpenProject" 'The error code.
    Public Const AnonimousAccessUsed As String = "AnonimousAccessUsed" 'The error code that appears when access with the anonymous account is not allowed.
    Public Const ErrorSessionNoLongerExists As String = "ErrorSessionNoLongerExists" 'The error code that appears when the user should log on again.
    Public Const InvalidProjectName As String = "InvalidProjectName" 'The error code that appears when a project with a given name does not exist.

#End Region

#Region "Constants of WelleLia Engine objects"

    Public Const DataVerificationStageType As Integer = 400 'Stage type  Data Verification.
    Public Const DataVerificationPostProcessingStageType As Integer = 410 'Stage type below data verification.
    ''' <summary>
    ''' Station and license types share the value 13 but are separate kinds; keep both constants
    ''' even though they compare equal.
    ''' </summary>
    Public Const DataVerificationStationType As Integer = 13 'Station type Data Verification.
    Public Const DataVerificationLicenseType As Integer = 13 'License type Data Verification.

#End Region

#Region "Types of roles"

    ''' <summary>
    ''' Role numbers are not contiguous (1, 2, 3, 6, 10, 1000), so they cannot serve as a range or
    ''' array index; -1 lies outside them all.
    ''' </summary>
    Public Const AllRolesType As Integer = -1 'All roles
    Public Const ScanningOperatorRoleType As Integer = 1 'The Scanning Operator(ScanDirect)
    Public Const DataVerificatorRoleType As Integer = 2 'The Data Verificator
    Public Const VerificatorRoleType As Integer = 3 'The Verificator
    Public Const SeniorVerificatorRoleType As Integer = 6 'The Senior Verificator
    Public Const AdministratorRoleType As Integer = 10 'The Administrator
    Public Const UserRoleType As Integer = 1000 'The User posted task to exceptions.

#End Region

#Region "Other constants"

    ''' <summary>
    ''' The value is in milliseconds: 500 means half a second.
    ''' </summary>
    Public Const ServerRequestDelayInMilliseconds As Integer = 500 'The delay of server requests in milliseconds.

#End Region

End Module

End Namespace
