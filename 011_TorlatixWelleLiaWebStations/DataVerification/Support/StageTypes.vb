Namespace DataVerification

''' <summary>
''' Processing stage types the station works on: its verification stage is the data verification stage
''' (Constants.DataVerificationStageType).
''' </summary>
Public Enum StageType
    Verification = DataVerificationStageType
End Enum

''' <summary>Status of a task on the application server.</summary>
Public Enum TaskStatus
    TaskIsActive = 1
    TaskIsSelectedAsActiveInSession = 2
    TaskCompletedSuccessfully = 3
End Enum

End Namespace

Namespace DataVerification.StageTypeWeb

''' <summary>Stage types as the task records of the application server carry them (Task.StageType).</summary>
Public Enum StageTypeWebRemoting As UInteger
    StageTypeVerification = DataVerificationStageType
End Enum

End Namespace
