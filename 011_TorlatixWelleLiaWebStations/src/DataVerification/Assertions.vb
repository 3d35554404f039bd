' Guard helpers that test a caller-supplied Boolean and throw when it is False, raising
' ArgumentNullException, ArgumentException or InvalidOperationException with an optional message.
' The one-argument overloads pass String.Empty as that message.
Namespace DataVerification
Public Module Assertions
    Public Sub ArgumentNotNull(ByVal condition As Boolean, ByVal message As String)
        If Not condition Then
            ' ArgumentNullException's single-string constructor treats the text as the parameter
            ' name, not as the message.
            Throw New ArgumentNullException(message)
        End If

    End Sub
    Public Sub ArgumentNotNull(ByVal condition As Boolean)
        ArgumentNotNull(condition, String.Empty)
    End Sub

    Public Sub ArgumentValid(ByVal condition As Boolean, ByVal message As String)
        If Not condition Then
            Throw New ArgumentException(message)
        End If
    End Sub

    Public Sub ArgumentValid(ByVal condition As Boolean)
        ArgumentValid(condition, String.Empty)
    End Sub

    Public Sub OperationValid(ByVal condition As Boolean, ByVal message As String)
        If Not condition Then
            Throw New InvalidOperationException(message)
        End If
    End Sub

    Public Sub OperationValid(ByVal condition As Boolean)
        OperationValid(condition, String.Empty)
    End Sub

End Module
End Namespace
