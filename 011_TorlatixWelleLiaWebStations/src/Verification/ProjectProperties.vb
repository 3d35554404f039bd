' Holds a project's integer id, guid string and name, and converts them to and from one
' "<>"-separated text. Equality and hashing both rest on the same three values.
Namespace Verification
    Public Class ProjectProperties
        Public ReadOnly Property Id As Integer

        Public ReadOnly Property Guid As String

        Public ReadOnly Property Name As String

        Public Sub New(ByVal id As Integer, ByVal guid As String, ByVal name As String)
            ' Rejects ids of zero or below, and empty or Nothing guid and name, before any field
            ' is set.
            Tools.ArgumentAssert(id > 0)
            Me.Id = id

            Tools.ArgumentAssert(Not String.IsNullOrEmpty(guid))
            Me.Guid = guid

            Tools.ArgumentAssert(Not String.IsNullOrEmpty(name))
            Me.Name = name
        End Sub

        Public Shared Function FromString(ByVal str As String) As ProjectProperties
            Try
                ' For example, "5<>abc<>Proj" splits into Id 5, Guid "abc" and Name "Proj". A guid
                ' or name that contains "<>" gives more than three parts and falls to the Catch.
                Dim splittedValues As String() = str.Split(New String() {"<>"}, StringSplitOptions.None)
                Tools.ArgumentAssert(splittedValues.Length = 3)
                Return New ProjectProperties(Integer.Parse(splittedValues(0)), splittedValues(1), splittedValues(2))
            Catch
                ' Any failure returns this fixed placeholder instead of throwing. That includes
                ' Nothing input, a wrong part count, a non-integer id, or an empty guid or name.
                Return New ProjectProperties(1, " ", " ")
            End Try
        End Function

        Public Overrides Function ToString() As String
            Return Me.Id.ToString() + "<>" + Me.Guid + "<>" + Me.Name
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Hashes the same text that ToString builds, so two instances that are Equal also get
            ' equal hash codes.
            Return Me.ToString().GetHashCode()
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' Any object that is not a ProjectProperties becomes Nothing here, which makes the
            ' overload return False.
            Return Me.Equals(TryCast(obj, ProjectProperties))
        End Function

        Public Overloads Function Equals(ByVal properties As ProjectProperties) As Boolean
            If [Object].ReferenceEquals(Me, properties) Then
                Return True
            End If
            If Me Is Nothing OrElse properties Is Nothing Then
                Return False
            End If
            Return Me.Id = properties.Id AndAlso Me.Guid = properties.Guid AndAlso Me.Name = properties.Name
        End Function
    End Class
End Namespace
