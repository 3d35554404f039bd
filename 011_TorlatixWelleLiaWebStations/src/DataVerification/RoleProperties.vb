' Role record holding an integer type, a name and a RolePermissions flag set, with bitwise checks
' against that set and a space-separated text form. Serialize writes "type permissions name".
' Deserialize reads the two leading integers and keeps everything after the second space as the
' name, so names may contain spaces. Malformed input yields Nothing.
Namespace DataVerification
    Public Class RoleProperties
        Private Const Separator As String = " "

        Public Sub New(type As Integer, name As String, permissions As Integer)
            _type = type
            _name = name
            _permissions = CType(permissions, RolePermissions)
        End Sub

        Public ReadOnly Property Type As Integer
            Get
                Return _type
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property


        Public ReadOnly Property Permissions As RolePermissions
            Get
                Return _permissions
            End Get
        End Property


        Public Function HasAnyPermission(permissions As RolePermissions) As Boolean
            Return (_permissions And permissions) <> RolePermissions.NoPermissions
        End Function

        Public Function HasAllPermissions(permissions As RolePermissions) As Boolean
            ' True only if every bit of the requested mask is present in this role's set, whereas
            ' HasAnyPermission needs just one shared bit.
            Return (_permissions And permissions) = permissions
        End Function


        Public Function Serialize() As String
            Return _type.ToString + Separator + CInt(_permissions).ToString + Separator + _name
        End Function

        Public Shared Function Deserialize(roleString As String) As RoleProperties
            If String.IsNullOrEmpty(roleString) Then
                Return Nothing
            End If
            Dim pos As Integer = roleString.IndexOf(Separator)
            ' A string that starts with a space, or has no space at all, is treated as invalid.
            If pos <= 0 Then
                Return Nothing
            End If
            Dim roleType As Integer
            If Not Int32.TryParse(roleString.Substring(0, pos), roleType) Then
                Return Nothing
            End If
            Dim firstSeparatorPos = pos
            pos = roleString.IndexOf(Separator, firstSeparatorPos + 1)
            If pos <= 0 Then
                Return Nothing
            End If
            Dim permissions As Integer
            ' For "2 5 Site Admin" the separators sit at 1 and 3, so this slice is "5 " with the
            ' second space included. Int32.TryParse accepts it because trailing whitespace is
            ' allowed by default, and the name becomes "Site Admin".
            If Not Int32.TryParse(roleString.Substring(firstSeparatorPos + 1, pos - firstSeparatorPos), permissions) Then
                Return Nothing
            End If
            Return New RoleProperties(roleType, roleString.Substring(pos + 1), permissions)
        End Function

        Private _type As Integer
        Private _name As String
        Private _permissions As RolePermissions
    End Class
End Namespace
