Namespace DataVerification

''' <summary>
''' Kinds of tasks a data verification session takes; combined with Or into the station type that opens sessions
''' and asks for work tickets.
''' </summary>
<Flags()>
Public Enum TaskType
    SinglePageTask = 1
    MultiPageTask = 2
End Enum

End Namespace
