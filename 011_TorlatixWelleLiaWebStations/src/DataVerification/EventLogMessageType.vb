Namespace DataVerification

''' <summary>
''' Event type for Data Verification Web Processing Server logging
''' </summary>
Public Enum EventLogMessageType As Short
    ''' <summary>
    ''' Start logging
    ''' </summary>
    StartLogging = 30000
    ''' <summary>
    ''' Exception
    ''' </summary>
    Exception = 20000
    ''' <summary>
    ''' GetSetting web mathod execution
    ''' </summary>
    GetSetting = 1
    ''' <summary>
    ''' SetSetting web mathod execution
    ''' </summary>
    SetSetting = 2
    ''' <summary>
    ''' GetProjects web mathod execution
    ''' </summary>
    GetProjects = 3
    ''' <summary>
    ''' IsSessionValid web mathod execution
    ''' </summary>
    IsSessionValid = 4
    ''' <summary>
    ''' CheckSessionExistence web mathod execution
    ''' </summary>
    CheckSessionExistence = 5
    ''' <summary>
    ''' OpenSession web mathod execution
    ''' </summary>
    OpenSession = 6
    ''' <summary>
    ''' CheckAccessToProject web mathod execution
    ''' </summary>
    CheckAccessToProject = 7
    ''' <summary>
    ''' OpenProject web mathod execution
    ''' </summary>
    OpenProject = 8
    ''' <summary>
    ''' CloseProject web mathod execution
    ''' </summary>
    CloseProject = 9
    ''' <summary>
    ''' CloseSession web mathod execution
    ''' </summary>
    CloseSession = 10
    ''' <summary>
    ''' GetTaskCount web mathod execution
    ''' </summary>
    GetTaskCount = 11
    ''' <summary>
    ''' TestCurrentTask web mathod execution
    ''' </summary>
    TestCurrentTask = 12
    ''' <summary>
    ''' OpenUserTask web mathod execution
    ''' </summary>
    OpenUserTask = 13
    ''' <summary>
    ''' GetTask web mathod execution
    ''' </summary>
    GetTask = 14
    ''' <summary>
    ''' CloseTask web mathod execution
    ''' </summary>
    CloseTask = 15
    ''' <summary>
    ''' GetTaskDocuments web mathod execution
    ''' </summary>
    GetTaskDocuments = 16
    ''' <summary>
    ''' CancelTask web mathod execution
    ''' </summary>
    CancelTask = 17
    ''' <summary>
    ''' SendTaskToExceptions web mathod execution
    ''' </summary>
    SendTaskToExceptions = 18
    ''' <summary>
    ''' GetUserFullName web mathod execution
    ''' </summary>
    GetUserFullName = 19
    ''' <summary>
    ''' GetTicket web mathod execution
    ''' </summary>
    GetTicket = 20
    ''' <summary>
    ''' ReleaseTicket web mathod execution
    ''' </summary>
    ReleaseTicket = 21
    ''' <summary>
    ''' UpdateTicket web mathod execution
    ''' </summary>
    UpdateTicket = 22
    ''' <summary>
    ''' HasTask web mathod execution
    ''' </summary>
    HasTask = 23
    ''' <summary>
    ''' OpenBatch web mathod execution
    ''' </summary>
    OpenBatch = 24
    ''' <summary>
    ''' CloseBatch web mathod execution
    ''' </summary>
    CloseBatch = 25
    ''' <summary>
    ''' TryLogin web mathod execution
    ''' </summary>
    TryLogin = 26
    HasSession = 27
    IsTaskAvailable = 28
    HasRightsForBatchType = 29
    TestSessionTask = 30
    OpenCurrentTask = 31
End Enum

End Namespace
