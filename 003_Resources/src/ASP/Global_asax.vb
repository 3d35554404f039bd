Imports Resources
Imports Torlatix.WelleLia.WebStations.Verification

Namespace Global.ASP
Public Class global_asax
	Inherits [Global]

	''' <summary>
	''' Shared by all instances, so only the first construction sets it to True, and later
	''' constructions find it already set.
	''' </summary>
	Private Shared __initialized As Boolean

	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		If Not __initialized Then
			__initialized = True
		End If
	End Sub

	''' <summary>
	''' Reads the Profile of the base class's Context on each access and does not cache it.
	''' </summary>
	Protected ReadOnly Property Profile As System.Web.Profile.DefaultProfile
		Get
			' Throws InvalidCastException when the configured profile is not a DefaultProfile.
			Return CType(MyBase.Context.Profile, System.Web.Profile.DefaultProfile)
		End Get
	End Property
End Class
End Namespace
