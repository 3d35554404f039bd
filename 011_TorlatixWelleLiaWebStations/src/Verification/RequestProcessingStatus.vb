Namespace Verification
	''' <summary>
	''' Status codes of a server request (GetRequestStatus); Created is the code of a request that
	''' no processing has taken up yet.
	''' </summary>
	Public Enum RequestProcessingStatus
		Created = 0
	End Enum
End Namespace
