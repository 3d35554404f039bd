Namespace Verification
	''' <summary>
	''' One registration parameter of a batch as the batch page lists it: name, value and whether
	''' the batch type requires it.
	''' </summary>
	<Serializable()>
	Public Class RegistrationParameter
		Public Sub New(ByVal name As String, ByVal value As String, ByVal isRequired As Boolean)
			Me.Name = name
			Me.Value = value
			Me.IsRequired = isRequired
		End Sub

		Public Property Name As String
		Public Property Value As String
		Public Property IsRequired As Boolean
	End Class
End Namespace
