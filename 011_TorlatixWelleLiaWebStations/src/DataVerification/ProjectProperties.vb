' Immutable description of a project: a GUID string, a numeric id and a name, which round-trips
' through one delimited string. Serialize joins the three fields with
' NonLocalizedResources.ProjectStringDelimiter, and Deserialize splits them back. Deserialize
' falls back to the shared Empty instance on any malformed input. Equality and hashing both rest
' on those same three fields, so two instances that serialize alike compare equal.
Imports Torlatix.WelleLia.WebStations.DataVerification.Resources

Namespace DataVerification
    Public Class ProjectProperties
        Public Function Serialize() As String
            Return _guid + NonLocalizedResources.ProjectStringDelimiter + _id.ToString _
                + NonLocalizedResources.ProjectStringDelimiter + _name
        End Function

        Public Shared Function Deserialize(projectString As String) As ProjectProperties
            If String.IsNullOrEmpty(projectString) Then
                Return Empty
            End If
            ' Parts past the third are ignored, so a name that itself contains the delimiter comes
            ' back cut at its first occurrence.
            Dim pr() = projectString.Split(New String() {NonLocalizedResources.ProjectStringDelimiter}, StringSplitOptions.None)
            If pr.Length < 3 OrElse String.IsNullOrEmpty(pr(0)) OrElse String.IsNullOrEmpty(pr(2)) Then
                Return Empty
            End If

            Dim projectId As Integer
            ' Zero, negative or non-numeric ids are rejected, matching the id > 0 rule in IsEmpty.
            If Not Int32.TryParse(pr(1), projectId) OrElse projectId <= 0 Then
                Return Empty
            End If
            ' The test-project suffix is not added again here, because a serialized name already
            ' carries it if it was set at construction.
            Return New ProjectProperties(pr(0), projectId, pr(2), False)
        End Function

        Public Shared ReadOnly Empty As ProjectProperties = New ProjectProperties(String.Empty, 0, String.Empty, False)

        Public Sub New(guid As String, id As Integer, name As String, isTestProject As Boolean)
            _guid = guid
            _id = id
            _name = name
            If isTestProject Then _name += GlobalResources.TestProject
        End Sub

        Public ReadOnly Property Guid As String
            Get
                Return _guid
            End Get
        End Property

        Public ReadOnly Property Id As Integer
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property IsEmpty As Boolean
            Get
                ' Empty meets this test, since its guid and name are empty strings and its id is
                ' 0.
                Return String.IsNullOrEmpty(_guid) OrElse String.IsNullOrEmpty(_name) OrElse Not _id > 0
            End Get
        End Property

        Public Overrides Function GetHashCode() As Int32
            Return Serialize.GetHashCode
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Return Equals(TryCast(obj, ProjectProperties))
        End Function

        Public Overloads Function Equals(obj As ProjectProperties) As Boolean
            If Object.ReferenceEquals(Me, obj) Then
                Return True
            End If
            If Object.ReferenceEquals(obj, Nothing) Then
                Return False
            End If
            Return _guid = obj.Guid AndAlso _id = obj.Id AndAlso _name = obj.Name
        End Function

        Private _guid As String
        Private _id As Integer
        Private _name As String
    End Class
End Namespace
