' Names server actions: document rule checks and batch error checks, each with a finishing step.
Namespace Verification
	Public Enum ServerActionType
		CheckRulesForDocument = 0
		FinishRuleCheck = 1
		CheckErrorsForBatch = 2
		FinishBatchErrorCheck = 3
	End Enum
End Namespace
