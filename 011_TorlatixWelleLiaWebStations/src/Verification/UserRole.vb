' Assigns each user role an explicit, non-contiguous numeric code; zero means Invalid.
Namespace Verification
	Public Enum UserRole
		Invalid = 0
		DataVerificator = 2
		Verificator = 3
		SeniorVerificator = 6
		
		ScanningOperator = 1
		FrontOfficeOperator = 13
	End Enum
End Namespace
