'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Public Class GlobalResources

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resources.GlobalResources", GetType(GlobalResources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Public Shared ReadOnly Property AllExceptProcessedFilter() As String
        Get
            Return ResourceManager.GetString("AllExceptProcessedFilter", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AnnexPageName() As String
        Get
            Return ResourceManager.GetString("AnnexPageName", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AnyQueue() As String
        Get
            Return ResourceManager.GetString("AnyQueue", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AnyQueueName() As String
        Get
            Return ResourceManager.GetString("AnyQueueName", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AnyUser() As String
        Get
            Return ResourceManager.GetString("AnyUser", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AscendingOrder() As String
        Get
            Return ResourceManager.GetString("AscendingOrder", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AssemblingRuleError() As String
        Get
            Return ResourceManager.GetString("AssemblingRuleError", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property AttachmentCountColumn() As String
        Get
            Return ResourceManager.GetString("AttachmentCountColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property BatchesLink() As String
        Get
            Return ResourceManager.GetString("BatchesLink", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property BatchIdColumn() As String
        Get
            Return ResourceManager.GetString("BatchIdColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property BatchIntegrityQueue() As String
        Get
            Return ResourceManager.GetString("BatchIntegrityQueue", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property BatchIntegrityStage() As String
        Get
            Return ResourceManager.GetString("BatchIntegrityStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property BatchNameColumn() As String
        Get
            Return ResourceManager.GetString("BatchNameColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property BatchTypeColumn() As String
        Get
            Return ResourceManager.GetString("BatchTypeColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property BatchTypeNameFilter() As String
        Get
            Return ResourceManager.GetString("BatchTypeNameFilter", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CancelButton() As String
        Get
            Return ResourceManager.GetString("CancelButton", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ChangeButton() As String
        Get
            Return ResourceManager.GetString("ChangeButton", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ChangePriorityPrompt() As String
        Get
            Return ResourceManager.GetString("ChangePriorityPrompt", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ChangePriorityTitle() As String
        Get
            Return ResourceManager.GetString("ChangePriorityTitle", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CharCountColumn() As String
        Get
            Return ResourceManager.GetString("CharCountColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ChineseLanguage() As String
        Get
            Return ResourceManager.GetString("ChineseLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CreationDateFilter() As String
        Get
            Return ResourceManager.GetString("CreationDateFilter", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CreationTimeColumn() As String
        Get
            Return ResourceManager.GetString("CreationTimeColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property CzechLanguage() As String
        Get
            Return ResourceManager.GetString("CzechLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DataVerificationQueue() As String
        Get
            Return ResourceManager.GetString("DataVerificationQueue", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DataVerificationStage() As String
        Get
            Return ResourceManager.GetString("DataVerificationStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DataVerificatorRoleTitle() As String
        Get
            Return ResourceManager.GetString("DataVerificatorRoleTitle", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DatePickerJs() As String
        Get
            Return ResourceManager.GetString("DatePickerJs", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DaysAgoFormat() As String
        Get
            Return ResourceManager.GetString("DaysAgoFormat", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DefaultBatchType() As String
        Get
            Return ResourceManager.GetString("DefaultBatchType", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DefaultDocumentName() As String
        Get
            Return ResourceManager.GetString("DefaultDocumentName", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DeleteButton() As String
        Get
            Return ResourceManager.GetString("DeleteButton", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DescendingOrder() As String
        Get
            Return ResourceManager.GetString("DescendingOrder", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DocAssemblyQueue() As String
        Get
            Return ResourceManager.GetString("DocAssemblyQueue", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DocPageColumn() As String
        Get
            Return ResourceManager.GetString("DocPageColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DocPageFormat() As String
        Get
            Return ResourceManager.GetString("DocPageFormat", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DocumentAssemblyStage() As String
        Get
            Return ResourceManager.GetString("DocumentAssemblyStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DocumentFilter() As String
        Get
            Return ResourceManager.GetString("DocumentFilter", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DocumentIdColumn() As String
        Get
            Return ResourceManager.GetString("DocumentIdColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DocumentIndexColumn() As String
        Get
            Return ResourceManager.GetString("DocumentIndexColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property DocumentsColumn() As String
        Get
            Return ResourceManager.GetString("DocumentsColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property EnterComment() As String
        Get
            Return ResourceManager.GetString("EnterComment", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ExceptionsQueue() As String
        Get
            Return ResourceManager.GetString("ExceptionsQueue", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ExceptionsStage() As String
        Get
            Return ResourceManager.GetString("ExceptionsStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ExportConfirmationStage() As String
        Get
            Return ResourceManager.GetString("ExportConfirmationStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ExportConfirmQueue() As String
        Get
            Return ResourceManager.GetString("ExportConfirmQueue", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ExportQueue() As String
        Get
            Return ResourceManager.GetString("ExportQueue", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ExportStage() As String
        Get
            Return ResourceManager.GetString("ExportStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property FileNameColumn() As String
        Get
            Return ResourceManager.GetString("FileNameColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property FileNotFound() As String
        Get
            Return ResourceManager.GetString("FileNotFound", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property FilterPrompt() As String
        Get
            Return ResourceManager.GetString("FilterPrompt", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property FormedTaskCountColumn() As String
        Get
            Return ResourceManager.GetString("FormedTaskCountColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ForUser() As String
        Get
            Return ResourceManager.GetString("ForUser", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property FrenchLanguage() As String
        Get
            Return ResourceManager.GetString("FrenchLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property GermanLanguage() As String
        Get
            Return ResourceManager.GetString("GermanLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property Help() As String
        Get
            Return ResourceManager.GetString("Help", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property HighestPriority() As String
        Get
            Return ResourceManager.GetString("HighestPriority", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property HighPriority() As String
        Get
            Return ResourceManager.GetString("HighPriority", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property HoursAgoFormat() As String
        Get
            Return ResourceManager.GetString("HoursAgoFormat", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property HungarianLanguage() As String
        Get
            Return ResourceManager.GetString("HungarianLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property IdColumn() As String
        Get
            Return ResourceManager.GetString("IdColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property IdFilter() As String
        Get
            Return ResourceManager.GetString("IdFilter", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ImportStage() As String
        Get
            Return ResourceManager.GetString("ImportStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property IncorrectPageOrder() As String
        Get
            Return ResourceManager.GetString("IncorrectPageOrder", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property IndexColumn() As String
        Get
            Return ResourceManager.GetString("IndexColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property InteractiveStage() As String
        Get
            Return ResourceManager.GetString("InteractiveStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property InvalidUser() As String
        Get
            Return ResourceManager.GetString("InvalidUser", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ItalianLanguage() As String
        Get
            Return ResourceManager.GetString("ItalianLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property KeyValuesMismatch() As String
        Get
            Return ResourceManager.GetString("KeyValuesMismatch", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property KoreanLanguage() As String
        Get
            Return ResourceManager.GetString("KoreanLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property LanguageEnglish() As String
        Get
            Return ResourceManager.GetString("LanguageEnglish", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property LanguageEnglishUK() As String
        Get
            Return ResourceManager.GetString("LanguageEnglishUK", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property LanguageRussian() As String
        Get
            Return ResourceManager.GetString("LanguageRussian", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property LessOneHourAgo() As String
        Get
            Return ResourceManager.GetString("LessOneHourAgo", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property LogOff() As String
        Get
            Return ResourceManager.GetString("LogOff", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property LowestPriority() As String
        Get
            Return ResourceManager.GetString("LowestPriority", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property LowPriority() As String
        Get
            Return ResourceManager.GetString("LowPriority", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property MaxPriorityColumn() As String
        Get
            Return ResourceManager.GetString("MaxPriorityColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property MaxPriorityPattern() As String
        Get
            Return ResourceManager.GetString("MaxPriorityPattern", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property MeFormat() As String
        Get
            Return ResourceManager.GetString("MeFormat", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property NameColumn() As String
        Get
            Return ResourceManager.GetString("NameColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property NameFilter() As String
        Get
            Return ResourceManager.GetString("NameFilter", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property NeedAttachmentPage() As String
        Get
            Return ResourceManager.GetString("NeedAttachmentPage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property NeedPage() As String
        Get
            Return ResourceManager.GetString("NeedPage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property NoneFilter() As String
        Get
            Return ResourceManager.GetString("NoneFilter", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property NormalPriority() As String
        Get
            Return ResourceManager.GetString("NormalPriority", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property NoTaskAvailable() As String
        Get
            Return ResourceManager.GetString("NoTaskAvailable", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property OkButton() As String
        Get
            Return ResourceManager.GetString("OkButton", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property OpenTaskFormat() As String
        Get
            Return ResourceManager.GetString("OpenTaskFormat", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property OutOfWorkflow() As String
        Get
            Return ResourceManager.GetString("OutOfWorkflow", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property OutOfWorkflowStage() As String
        Get
            Return ResourceManager.GetString("OutOfWorkflowStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PageCountColumn() As String
        Get
            Return ResourceManager.GetString("PageCountColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PageIdColumn() As String
        Get
            Return ResourceManager.GetString("PageIdColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PageNameTemplate() As String
        Get
            Return ResourceManager.GetString("PageNameTemplate", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PagesColumn() As String
        Get
            Return ResourceManager.GetString("PagesColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PersonalTaskCountColumn() As String
        Get
            Return ResourceManager.GetString("PersonalTaskCountColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PersonalTasksTemplate() As String
        Get
            Return ResourceManager.GetString("PersonalTasksTemplate", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PolishLanguage() As String
        Get
            Return ResourceManager.GetString("PolishLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PortugueseBrazilianLanguage() As String
        Get
            Return ResourceManager.GetString("PortugueseBrazilianLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PostponedLink() As String
        Get
            Return ResourceManager.GetString("PostponedLink", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PostponedLinkFormat() As String
        Get
            Return ResourceManager.GetString("PostponedLinkFormat", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PriorityColumn() As String
        Get
            Return ResourceManager.GetString("PriorityColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PriorityPrompt() As String
        Get
            Return ResourceManager.GetString("PriorityPrompt", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ProcessedStage() As String
        Get
            Return ResourceManager.GetString("ProcessedStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property PromptForLanguage() As String
        Get
            Return ResourceManager.GetString("PromptForLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property QueueColumn() As String
        Get
            Return ResourceManager.GetString("QueueColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property QueueNameColumn() As String
        Get
            Return ResourceManager.GetString("QueueNameColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property QueuesLink() As String
        Get
            Return ResourceManager.GetString("QueuesLink", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property RecentCommentsLink() As String
        Get
            Return ResourceManager.GetString("RecentCommentsLink", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property RecentCommentsTitle() As String
        Get
            Return ResourceManager.GetString("RecentCommentsTitle", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property RecognitionQueue() As String
        Get
            Return ResourceManager.GetString("RecognitionQueue", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property RecognitionStage() As String
        Get
            Return ResourceManager.GetString("RecognitionStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property RefreshButton() As String
        Get
            Return ResourceManager.GetString("RefreshButton", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property RescanningStage() As String
        Get
            Return ResourceManager.GetString("RescanningStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property RescanQueue() As String
        Get
            Return ResourceManager.GetString("RescanQueue", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property SameAttachmentName() As String
        Get
            Return ResourceManager.GetString("SameAttachmentName", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property SameParameterName() As String
        Get
            Return ResourceManager.GetString("SameParameterName", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ScanningOperatorRoleTitle() As String
        Get
            Return ResourceManager.GetString("ScanningOperatorRoleTitle", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ScriptStage() As String
        Get
            Return ResourceManager.GetString("ScriptStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property SelectProject() As String
        Get
            Return ResourceManager.GetString("SelectProject", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property SelectStage() As String
        Get
            Return ResourceManager.GetString("SelectStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property SendToExceptionsTitle() As String
        Get
            Return ResourceManager.GetString("SendToExceptionsTitle", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property SendToStageTitle() As String
        Get
            Return ResourceManager.GetString("SendToStageTitle", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property SeniorVerificatorRoleTitle() As String
        Get
            Return ResourceManager.GetString("SeniorVerificatorRoleTitle", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property SerbianLanguage() As String
        Get
            Return ResourceManager.GetString("SerbianLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ServiceStage() As String
        Get
            Return ResourceManager.GetString("ServiceStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property SpanishLanguage() As String
        Get
            Return ResourceManager.GetString("SpanishLanguage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property StageFilter() As String
        Get
            Return ResourceManager.GetString("StageFilter", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property StageNameColumn() As String
        Get
            Return ResourceManager.GetString("StageNameColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property StationLogoImagePath() As String
        Get
            Return ResourceManager.GetString("StationLogoImagePath", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property StationLogoText() As String
        Get
            Return ResourceManager.GetString("StationLogoText", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property SymbolPercentPattern() As String
        Get
            Return ResourceManager.GetString("SymbolPercentPattern", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property TaskAvailable() As String
        Get
            Return ResourceManager.GetString("TaskAvailable", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property TaskAvailableTemplate() As String
        Get
            Return ResourceManager.GetString("TaskAvailableTemplate", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property TaskIdColumn() As String
        Get
            Return ResourceManager.GetString("TaskIdColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property TechSupport() As String
        Get
            Return ResourceManager.GetString("TechSupport", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property TechSupportAddress() As String
        Get
            Return ResourceManager.GetString("TechSupportAddress", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property TestProject() As String
        Get
            Return ResourceManager.GetString("TestProject", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property TotalColumn() As String
        Get
            Return ResourceManager.GetString("TotalColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property UnattendedStage() As String
        Get
            Return ResourceManager.GetString("UnattendedStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property UnnecessaryPage() As String
        Get
            Return ResourceManager.GetString("UnnecessaryPage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property UserMenuText() As String
        Get
            Return ResourceManager.GetString("UserMenuText", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property UserTypeStage() As String
        Get
            Return ResourceManager.GetString("UserTypeStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property ValueColumn() As String
        Get
            Return ResourceManager.GetString("ValueColumn", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property VerificationQueue() As String
        Get
            Return ResourceManager.GetString("VerificationQueue", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property VerificationStage() As String
        Get
            Return ResourceManager.GetString("VerificationStage", resourceCulture)
        End Get
    End Property

    Public Shared ReadOnly Property VerificatorRoleTitle() As String
        Get
            Return ResourceManager.GetString("VerificatorRoleTitle", resourceCulture)
        End Get
    End Property
End Class
