' Enumerates rule-check request states; Unknown uses -1, below the zero-based states.
Namespace Verification
	Public Enum CheckRulesRequestStatus
		Unknown = -1
		Pending = 0
		InProcess = 1
		Completed = 2
		Failed = 3
	End Enum
End Namespace
