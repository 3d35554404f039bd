Namespace DataVerification

''' <summary>
''' Type of error
''' </summary>
Public Enum ErrorType
    ''' <summary>
    ''' Zero, so an ErrorType that was never assigned reads as NoError.
    ''' </summary>
    NoError = 0
    InvalidSession = 1
    CannotOpenProject = 2
    AnonimousAccessUsed = 3
    ForcedSelectProject = 4
    CannotEndTask = 5
End Enum

End Namespace
