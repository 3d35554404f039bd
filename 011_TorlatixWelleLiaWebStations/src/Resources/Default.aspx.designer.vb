Option Strict On
Option Explicit On


Imports Torlatix.WelleLia.WebStations
Namespace Global.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Public Class GlobalResources
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resources.GlobalResources", GetType(GlobalResources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Add.
    '</summary>
    Public Shared ReadOnly Property AddButton() As String
        Get
            Return ResourceManager.GetString("AddButton", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Add Page.
    '</summary>
    Public Shared ReadOnly Property AddImage() As String
        Get
            Return ResourceManager.GetString("AddImage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Add.
    '</summary>
    Public Shared ReadOnly Property AddParameter() As String
        Get
            Return ResourceManager.GetString("AddParameter", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Attachment.
    '</summary>
    Public Shared ReadOnly Property AnnexPageName() As String
        Get
            Return ResourceManager.GetString("AnnexPageName", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Any Stage.
    '</summary>
    Public Shared ReadOnly Property AnyQueue() As String
        Get
            Return ResourceManager.GetString("AnyQueue", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Apply.
    '</summary>
    Public Shared ReadOnly Property ApplyButton() As String
        Get
            Return ResourceManager.GetString("ApplyButton", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Arabic.
    '</summary>
    Public Shared ReadOnly Property ArabicLanguage() As String
        Get
            Return ResourceManager.GetString("ArabicLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Ascending order.
    '</summary>
    Public Shared ReadOnly Property AscendingOrder() As String
        Get
            Return ResourceManager.GetString("AscendingOrder", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Generated document assembling rule is unknown, unsupported or has errors.
    '</summary>
    Public Shared ReadOnly Property AssemblingRuleError() As String
        Get
            Return ResourceManager.GetString("AssemblingRuleError", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to GUID.
    '</summary>
    Public Shared ReadOnly Property BatchIdPrompt() As String
        Get
            Return ResourceManager.GetString("BatchIdPrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Batch Integrity.
    '</summary>
    Public Shared ReadOnly Property BatchIntegrityQueue() As String
        Get
            Return ResourceManager.GetString("BatchIntegrityQueue", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Selected batch is lost. Refresh content list.
    '</summary>
    Public Shared ReadOnly Property BatchLostError() As String
        Get
            Return ResourceManager.GetString("BatchLostError", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Batch Name.
    '</summary>
    Public Shared ReadOnly Property BatchNamePrompt() As String
        Get
            Return ResourceManager.GetString("BatchNamePrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Batch Type.
    '</summary>
    Public Shared ReadOnly Property BatchTypeFullPrompt() As String
        Get
            Return ResourceManager.GetString("BatchTypeFullPrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Project.
    '</summary>
    Public Shared ReadOnly Property BatchTypePrompt() As String
        Get
            Return ResourceManager.GetString("BatchTypePrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Chinese.
    '</summary>
    Public Shared ReadOnly Property ChineseLanguage() As String
        Get
            Return ResourceManager.GetString("ChineseLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Created.
    '</summary>
    Public Shared ReadOnly Property CreatedPrompt() As String
        Get
            Return ResourceManager.GetString("CreatedPrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Czech.
    '</summary>
    Public Shared ReadOnly Property CzechLanguage() As String
        Get
            Return ResourceManager.GetString("CzechLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Data Verification.
    '</summary>
    Public Shared ReadOnly Property DataVerificationQueue() As String
        Get
            Return ResourceManager.GetString("DataVerificationQueue", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Data Verificator.
    '</summary>
    Public Shared ReadOnly Property DataVerificatorRoleTitle() As String
        Get
            Return ResourceManager.GetString("DataVerificatorRoleTitle", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Main.
    '</summary>
    Public Shared ReadOnly Property DefaultBatchType() As String
        Get
            Return ResourceManager.GetString("DefaultBatchType", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Document.
    '</summary>
    Public Shared ReadOnly Property DefaultDocumentName() As String
        Get
            Return ResourceManager.GetString("DefaultDocumentName", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Default Plugin.
    '</summary>
    Public Shared ReadOnly Property DefaultPlugin() As String
        Get
            Return ResourceManager.GetString("DefaultPlugin", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Delete Entire Batch.
    '</summary>
    Public Shared ReadOnly Property DeleteBatchButton() As String
        Get
            Return ResourceManager.GetString("DeleteBatchButton", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Delete Page.
    '</summary>
    Public Shared ReadOnly Property DeleteButton() As String
        Get
            Return ResourceManager.GetString("DeleteButton", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Descending order.
    '</summary>
    Public Shared ReadOnly Property DescendingOrder() As String
        Get
            Return ResourceManager.GetString("DescendingOrder", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Description.
    '</summary>
    Public Shared ReadOnly Property DescriptionPrompt() As String
        Get
            Return ResourceManager.GetString("DescriptionPrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Document Assembly.
    '</summary>
    Public Shared ReadOnly Property DocAssemblyQueue() As String
        Get
            Return ResourceManager.GetString("DocAssemblyQueue", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Field &apos;{0}&apos; is required. Please, enter the value.
    '</summary>
    Public Shared ReadOnly Property EmptyRequiredParameter() As String
        Get
            Return ResourceManager.GetString("EmptyRequiredParameter", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to English.
    '</summary>
    Public Shared ReadOnly Property EnglishLanguage() As String
        Get
            Return ResourceManager.GetString("EnglishLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to English (UK).
    '</summary>
    Public Shared ReadOnly Property EnglishLanguageUK() As String
        Get
            Return ResourceManager.GetString("EnglishLanguageUK", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Exceptions.
    '</summary>
    Public Shared ReadOnly Property ExceptionsQueue() As String
        Get
            Return ResourceManager.GetString("ExceptionsQueue", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Export Confirmation.
    '</summary>
    Public Shared ReadOnly Property ExportConfirmQueue() As String
        Get
            Return ResourceManager.GetString("ExportConfirmQueue", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Data Export.
    '</summary>
    Public Shared ReadOnly Property ExportQueue() As String
        Get
            Return ResourceManager.GetString("ExportQueue", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to FileName.
    '</summary>
    Public Shared ReadOnly Property FileNameColumn() As String
        Get
            Return ResourceManager.GetString("FileNameColumn", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to French.
    '</summary>
    Public Shared ReadOnly Property FrenchLanguage() As String
        Get
            Return ResourceManager.GetString("FrenchLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Front Office Operator.
    '</summary>
    Public Shared ReadOnly Property FrontOfficeOperatorRoleTitle() As String
        Get
            Return ResourceManager.GetString("FrontOfficeOperatorRoleTitle", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Full Plugin.
    '</summary>
    Public Shared ReadOnly Property FullPlugin() As String
        Get
            Return ResourceManager.GetString("FullPlugin", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to General.
    '</summary>
    Public Shared ReadOnly Property GeneralTabPrompt() As String
        Get
            Return ResourceManager.GetString("GeneralTabPrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to German.
    '</summary>
    Public Shared ReadOnly Property GermanLanguage() As String
        Get
            Return ResourceManager.GetString("GermanLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Help.
    '</summary>
    Public Shared ReadOnly Property Help() As String
        Get
            Return ResourceManager.GetString("Help", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Highest.
    '</summary>
    Public Shared ReadOnly Property HighestPriority() As String
        Get
            Return ResourceManager.GetString("HighestPriority", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to High.
    '</summary>
    Public Shared ReadOnly Property HighPriority() As String
        Get
            Return ResourceManager.GetString("HighPriority", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Hungarian.
    '</summary>
    Public Shared ReadOnly Property HungarianLanguage() As String
        Get
            Return ResourceManager.GetString("HungarianLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Page order is incorrect. Required pages order is:&lt;br /&gt;{0}.
    '</summary>
    Public Shared ReadOnly Property IncorrectPageOrder() As String
        Get
            Return ResourceManager.GetString("IncorrectPageOrder", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Installing Plugin.
    '</summary>
    Public Shared ReadOnly Property InstallingPlugin() As String
        Get
            Return ResourceManager.GetString("InstallingPlugin", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Italian.
    '</summary>
    Public Shared ReadOnly Property ItalianLanguage() As String
        Get
            Return ResourceManager.GetString("ItalianLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to The value entered in Page Type field &apos;{0}&apos; conflicts with another Page Type field &apos;{1}&apos;.
    '</summary>
    Public Shared ReadOnly Property KeyValuesMismatch() As String
        Get
            Return ResourceManager.GetString("KeyValuesMismatch", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Korean.
    '</summary>
    Public Shared ReadOnly Property KoreanLanguage() As String
        Get
            Return ResourceManager.GetString("KoreanLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to User Interface Language.
    '</summary>
    Public Shared ReadOnly Property LanguagePrompt() As String
        Get
            Return ResourceManager.GetString("LanguagePrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Lowest.
    '</summary>
    Public Shared ReadOnly Property LowestPriority() As String
        Get
            Return ResourceManager.GetString("LowestPriority", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Low.
    '</summary>
    Public Shared ReadOnly Property LowPriority() As String
        Get
            Return ResourceManager.GetString("LowPriority", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to %{0}&lt;br/&gt;%.
    '</summary>
    Public Shared ReadOnly Property MaxPriorityPattern() As String
        Get
            Return ResourceManager.GetString("MaxPriorityPattern", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Name.
    '</summary>
    Public Shared ReadOnly Property NameColumn() As String
        Get
            Return ResourceManager.GetString("NameColumn", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to The document lacks attachment page required for the project. Please, insert the page from the scanner.
    '</summary>
    Public Shared ReadOnly Property NeedAttachmentPage() As String
        Get
            Return ResourceManager.GetString("NeedAttachmentPage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Page is missing. The exported document must contain the page.
    '</summary>
    Public Shared ReadOnly Property NeedPage() As String
        Get
            Return ResourceManager.GetString("NeedPage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Please select file to create new batch using images.
    '</summary>
    Public Shared ReadOnly Property NewBatchPrompt() As String
        Get
            Return ResourceManager.GetString("NewBatchPrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Normal.
    '</summary>
    Public Shared ReadOnly Property NormalPriority() As String
        Get
            Return ResourceManager.GetString("NormalPriority", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to No task is available.
    '</summary>
    Public Shared ReadOnly Property NoTaskAvailable() As String
        Get
            Return ResourceManager.GetString("NoTaskAvailable", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Page &lt;i&gt;{0}&lt;/i&gt;.
    '</summary>
    Public Shared ReadOnly Property PageNameTemplate() As String
        Get
            Return ResourceManager.GetString("PageNameTemplate", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Path.
    '</summary>
    Public Shared ReadOnly Property PathPrompt() As String
        Get
            Return ResourceManager.GetString("PathPrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to &lt;br /&gt;You have &lt;i&gt;{0}&lt;/i&gt;; &lt;br /&gt;The manager has &lt;i&gt;{1}&lt;/i&gt;; &lt;br /&gt;The senior has &lt;i&gt;{2}&lt;/i&gt;.
    '</summary>
    Public Shared ReadOnly Property PersonalTasksTemplate() As String
        Get
            Return ResourceManager.GetString("PersonalTasksTemplate", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Plugin.
    '</summary>
    Public Shared ReadOnly Property PluginPrompt() As String
        Get
            Return ResourceManager.GetString("PluginPrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Polish.
    '</summary>
    Public Shared ReadOnly Property PolishLanguage() As String
        Get
            Return ResourceManager.GetString("PolishLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Portuguese (Brazilian).
    '</summary>
    Public Shared ReadOnly Property PortugueseBrazilianLanguage() As String
        Get
            Return ResourceManager.GetString("PortugueseBrazilianLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Priority.
    '</summary>
    Public Shared ReadOnly Property PriorityPrompt() As String
        Get
            Return ResourceManager.GetString("PriorityPrompt", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Recognition.
    '</summary>
    Public Shared ReadOnly Property RecognitionQueue() As String
        Get
            Return ResourceManager.GetString("RecognitionQueue", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Rescan.
    '</summary>
    Public Shared ReadOnly Property RescanQueue() As String
        Get
            Return ResourceManager.GetString("RescanQueue", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Russian.
    '</summary>
    Public Shared ReadOnly Property RussianLanguage() As String
        Get
            Return ResourceManager.GetString("RussianLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Field &apos;{0}&apos; occurs more than once in the document.&lt;br /&gt;All occurrences of a field should be identical unless there is a special exception that permits having different values in different parts of the document.
    '</summary>
    Public Shared ReadOnly Property SameParameterName() As String
        Get
            Return ResourceManager.GetString("SameParameterName", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Scanning Operator.
    '</summary>
    Public Shared ReadOnly Property ScanningOperatorRoleTitle() As String
        Get
            Return ResourceManager.GetString("ScanningOperatorRoleTitle", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Select Project.
    '</summary>
    Public Shared ReadOnly Property SelectProject() As String
        Get
            Return ResourceManager.GetString("SelectProject", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Send.
    '</summary>
    Public Shared ReadOnly Property SendButton() As String
        Get
            Return ResourceManager.GetString("SendButton", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Senior Verificator.
    '</summary>
    Public Shared ReadOnly Property SeniorVerificatorRoleTitle() As String
        Get
            Return ResourceManager.GetString("SeniorVerificatorRoleTitle", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Serbian (Latin).
    '</summary>
    Public Shared ReadOnly Property SerbianLanguage() As String
        Get
            Return ResourceManager.GetString("SerbianLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Spanish.
    '</summary>
    Public Shared ReadOnly Property SpanishLanguage() As String
        Get
            Return ResourceManager.GetString("SpanishLanguage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to /Content/Images/logo.png.
    '</summary>
    Public Shared ReadOnly Property StationLogoImagePath() As String
        Get
            Return ResourceManager.GetString("StationLogoImagePath", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to %{0}.
    '</summary>
    Public Shared ReadOnly Property SymbolPercentPattern() As String
        Get
            Return ResourceManager.GetString("SymbolPercentPattern", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Task is available.
    '</summary>
    Public Shared ReadOnly Property TaskAvailable() As String
        Get
            Return ResourceManager.GetString("TaskAvailable", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Task for execution: &lt;i&gt;{0}&lt;b&gt;&lt;big&gt;&lt;a href=&quot;{1}?{2}&quot;&gt;&lt;button&gt;Start&lt;/button&gt;&lt;/a&gt;&lt;/big&gt;&lt;/b&gt;&lt;/i&gt;.
    '</summary>
    Public Shared ReadOnly Property TaskAvailableTemplate() As String
        Get
            Return ResourceManager.GetString("TaskAvailableTemplate", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to &lt;h2&gt;&lt;b&gt;Contact technical support:&lt;/b&gt;&lt;/h2&gt;.
    '</summary>
    Public Shared ReadOnly Property TechSupport() As String
        Get
            Return ResourceManager.GetString("TechSupport", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Test.
    '</summary>
    Public Shared ReadOnly Property TestProject() As String
        Get
            Return ResourceManager.GetString("TestProject", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Page is not necessary for the project.
    '</summary>
    Public Shared ReadOnly Property UnnecessaryPage() As String
        Get
            Return ResourceManager.GetString("UnnecessaryPage", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Upload.
    '</summary>
    Public Shared ReadOnly Property UploadButton() As String
        Get
            Return ResourceManager.GetString("UploadButton", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Uploading entered images to the server.
    '</summary>
    Public Shared ReadOnly Property UploadingImages() As String
        Get
            Return ResourceManager.GetString("UploadingImages", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to value.
    '</summary>
    Public Shared ReadOnly Property ValueColumn() As String
        Get
            Return ResourceManager.GetString("ValueColumn", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Verification.
    '</summary>
    Public Shared ReadOnly Property VerificationQueue() As String
        Get
            Return ResourceManager.GetString("VerificationQueue", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Verificator.
    '</summary>
    Public Shared ReadOnly Property VerificatorRoleTitle() As String
        Get
            Return ResourceManager.GetString("VerificatorRoleTitle", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Rescan?.
    '</summary>
    Public Shared ReadOnly Property WithoutScanning() As String
        Get
            Return ResourceManager.GetString("WithoutScanning", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Scanning Station.
    '</summary>
    Public Shared ReadOnly Property ScanningStation() As String
        Get
            Return ResourceManager.GetString("ScanningStation", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Data Verification Station.
    '</summary>
    Public Shared ReadOnly Property DataVerificationStation() As String
        Get
            Return ResourceManager.GetString("DataVerificationStation", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Verification Station.
    '</summary>
    Public Shared ReadOnly Property VerificationStation() As String
        Get
            Return ResourceManager.GetString("VerificationStation", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Processing Server.
    '</summary>
    Public Shared ReadOnly Property ProcessingServer() As String
        Get
            Return ResourceManager.GetString("ProcessingServer", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Project Setup Station.
    '</summary>
    Public Shared ReadOnly Property ProjectSetupStation() As String
        Get
            Return ResourceManager.GetString("ProjectSetupStation", resourceCulture)
        End Get
    End Property
End Class
End Namespace
