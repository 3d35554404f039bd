' Declares a serializable exception type whose four constructors pass their arguments straight to
' the base Exception, including the protected constructor that rebuilds an instance from
' SerializationInfo during deserialization.
Imports System.Runtime.Serialization
Imports Torlatix.WelleLia.WebStations.Common
Namespace DataVerification

	<Serializable()> _
	Public Class SessionException
		Inherits Exception

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal message As String)
			MyBase.New(message)
		End Sub

		Public Sub New(ByVal message As String, ByVal inner As Exception)
			MyBase.New(message, inner)
		End Sub

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

	End Class
End Namespace
