' Holds one public flag per station kind a user may open. HasPermissions reports whether any flag
' is set, GetNonWebStationNames lists the localized names of the set flags, and
' SetAdministratorPermissions sets every flag.
Namespace Authentication
Public Class StationPermissions
	''' <summary>
	''' Checks all seven flags, including the two that GetNonWebStationNames skips.
	''' </summary>
	Public ReadOnly Property HasPermissions As Boolean
		Get
			Return (ScanningStation OrElse DataVerificationStation OrElse VerificationStation OrElse _
					ProcessingServer OrElse ProjectSetupStation OrElse MonitoringStation OrElse WebCaptureStation)
		End Get
	End Property

	Public ScanningStation As Boolean
	Public DataVerificationStation As Boolean
	Public VerificationStation As Boolean
	Public ProcessingServer As Boolean
	Public ProjectSetupStation As Boolean
	Public MonitoringStation As Boolean
	Public WebCaptureStation As Boolean

	''' <summary>
	''' Lists only five flags, in fixed order, and leaves out MonitoringStation and
	''' WebCaptureStation. If none of the five is set, it returns an empty string.
	''' </summary>
	Public Function GetNonWebStationNames(separator As String) As String
		Dim names As New List(Of String)

		If ScanningStation Then
			names.Add(Resources.GlobalResources.ScanningStation)
		End If
		If DataVerificationStation Then
			names.Add(Resources.GlobalResources.DataVerificationStation)
		End If
		If VerificationStation Then
			names.Add(Resources.GlobalResources.VerificationStation)
		End If
		If ProcessingServer Then
			names.Add(Resources.GlobalResources.ProcessingServer)
		End If
		If ProjectSetupStation Then
			names.Add(Resources.GlobalResources.ProjectSetupStation)
		End If

		Return String.Join(separator, names.ToArray())
	End Function

	Public Sub SetAdministratorPermissions()
		ScanningStation = True
		DataVerificationStation = True
		VerificationStation = True
		ProcessingServer = True
		ProjectSetupStation = True
		MonitoringStation = True
		WebCaptureStation = True
	End Sub
End Class
End Namespace
