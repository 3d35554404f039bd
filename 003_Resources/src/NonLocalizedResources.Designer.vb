Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")>  _
Public Class NonLocalizedResources
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resources.NonLocalizedResources", GetType(NonLocalizedResources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Public Shared ReadOnly Property ApplicationServerHost() As String
        Get
            Return ResourceManager.GetString("ApplicationServerHost", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ApplicationServerKey() As String
        Get
            Return ResourceManager.GetString("ApplicationServerKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ApplicationServerUrlAttribute() As String
        Get
            Return ResourceManager.GetString("ApplicationServerUrlAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AscendingSuffix() As String
        Get
            Return ResourceManager.GetString("AscendingSuffix", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AttachmentListPagePath() As String
        Get
            Return ResourceManager.GetString("AttachmentListPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AvailableQueueIdsAttribute() As String
        Get
            Return ResourceManager.GetString("AvailableQueueIdsAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property BackgroundGradientGrayImagePath() As String
        Get
            Return ResourceManager.GetString("BackgroundGradientGrayImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property BatchesPagePath() As String
        Get
            Return ResourceManager.GetString("BatchesPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property BatchIdAttribute() As String
        Get
            Return ResourceManager.GetString("BatchIdAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property BatchListPagePath() As String
        Get
            Return ResourceManager.GetString("BatchListPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property CheckImagePath() As String
        Get
            Return ResourceManager.GetString("CheckImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ClockImagePath() As String
        Get
            Return ResourceManager.GetString("ClockImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property CollapseTriangleImagePath() As String
        Get
            Return ResourceManager.GetString("CollapseTriangleImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DatabaseGuidAttribute() As String
        Get
            Return ResourceManager.GetString("DatabaseGuidAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DatabaseGuidParameter() As String
        Get
            Return ResourceManager.GetString("DatabaseGuidParameter", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DefaultDomainKey() As String
        Get
            Return ResourceManager.GetString("DefaultDomainKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DescendingSuffix() As String
        Get
            Return ResourceManager.GetString("DescendingSuffix", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DocumentId() As String
        Get
            Return ResourceManager.GetString("DocumentId", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DocumentIdAttribute() As String
        Get
            Return ResourceManager.GetString("DocumentIdAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DocumentListPagePath() As String
        Get
            Return ResourceManager.GetString("DocumentListPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DocumentsPagePath() As String
        Get
            Return ResourceManager.GetString("DocumentsPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DocumentVersionAttribute() As String
        Get
            Return ResourceManager.GetString("DocumentVersionAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DomainAttribute() As String
        Get
            Return ResourceManager.GetString("DomainAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property EFormAutoTaskPagePath() As String
        Get
            Return ResourceManager.GetString("EFormAutoTaskPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property EFormTaskPagePath() As String
        Get
            Return ResourceManager.GetString("EFormTaskPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property EnableCustomizationAttribute() As String
        Get
            Return ResourceManager.GetString("EnableCustomizationAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property EnabledQueueIdsAttribute() As String
        Get
            Return ResourceManager.GetString("EnabledQueueIdsAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ErrorPath() As String
        Get
            Return ResourceManager.GetString("ErrorPath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ExpandTriangleImagePath() As String
        Get
            Return ResourceManager.GetString("ExpandTriangleImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ExploredTasksPagePath() As String
        Get
            Return ResourceManager.GetString("ExploredTasksPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property FileServiceExternalHandlerSuffix() As String
        Get
            Return ResourceManager.GetString("FileServiceExternalHandlerSuffix", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property FileServiceHandlerSuffix() As String
        Get
            Return ResourceManager.GetString("FileServiceHandlerSuffix", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property FileServiceUrl() As String
        Get
            Return ResourceManager.GetString("FileServiceUrl", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property FileServiceUrlAttribute() As String
        Get
            Return ResourceManager.GetString("FileServiceUrlAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property FineObjectsInFlexiRegistryPath() As String
        Get
            Return ResourceManager.GetString("FineObjectsInFlexiRegistryPath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property FineObjectsLanguageKey() As String
        Get
            Return ResourceManager.GetString("FineObjectsLanguageKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property FullUserNameAttribute() As String
        Get
            Return ResourceManager.GetString("FullUserNameAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property GetTaskPagePath() As String
        Get
            Return ResourceManager.GetString("GetTaskPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property HasAttachmentsImagePath() As String
        Get
            Return ResourceManager.GetString("HasAttachmentsImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property HelpImagePath() As String
        Get
            Return ResourceManager.GetString("HelpImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property HomeEFormPagePath() As String
        Get
            Return ResourceManager.GetString("HomeEFormPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property HomePagePath() As String
        Get
            Return ResourceManager.GetString("HomePagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property LocalHostDigits() As String
        Get
            Return ResourceManager.GetString("LocalHostDigits", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property LocalHostWord() As String
        Get
            Return ResourceManager.GetString("LocalHostWord", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property LoginAttribute() As String
        Get
            Return ResourceManager.GetString("LoginAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property LoginEFormPagePath() As String
        Get
            Return ResourceManager.GetString("LoginEFormPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property LoginPagePath() As String
        Get
            Return ResourceManager.GetString("LoginPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property MachineNameAttribute() As String
        Get
            Return ResourceManager.GetString("MachineNameAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property NeedEFormAttribute() As String
        Get
            Return ResourceManager.GetString("NeedEFormAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property NextDocumentIdAttribute() As String
        Get
            Return ResourceManager.GetString("NextDocumentIdAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property NoAttachmentsImagePath() As String
        Get
            Return ResourceManager.GetString("NoAttachmentsImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property NoRedirectKey() As String
        Get
            Return ResourceManager.GetString("NoRedirectKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PageListPagePath() As String
        Get
            Return ResourceManager.GetString("PageListPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PasswordAttribute() As String
        Get
            Return ResourceManager.GetString("PasswordAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PersonalTaskImagePath() As String
        Get
            Return ResourceManager.GetString("PersonalTaskImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PostponedTasksPagePath() As String
        Get
            Return ResourceManager.GetString("PostponedTasksPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PreProcessingAttribute() As String
        Get
            Return ResourceManager.GetString("PreProcessingAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PreviousDocumentIdAttribute() As String
        Get
            Return ResourceManager.GetString("PreviousDocumentIdAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PriorityColumnImagePath() As String
        Get
            Return ResourceManager.GetString("PriorityColumnImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ProjectGuidAttribute() As String
        Get
            Return ResourceManager.GetString("ProjectGuidAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ProjectIconImagePath() As String
        Get
            Return ResourceManager.GetString("ProjectIconImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ProjectIdAttribute() As String
        Get
            Return ResourceManager.GetString("ProjectIdAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ProjectNameAttribute() As String
        Get
            Return ResourceManager.GetString("ProjectNameAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property QueueIdAttribute() As String
        Get
            Return ResourceManager.GetString("QueueIdAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property QueueListPagePath() As String
        Get
            Return ResourceManager.GetString("QueueListPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property RequestIdParameter() As String
        Get
            Return ResourceManager.GetString("RequestIdParameter", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property RequestStatusParameter() As String
        Get
            Return ResourceManager.GetString("RequestStatusParameter", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ReturnToDocViewAttribute() As String
        Get
            Return ResourceManager.GetString("ReturnToDocViewAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property RolePermissionsAttribute() As String
        Get
            Return ResourceManager.GetString("RolePermissionsAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ScanningPath() As String
        Get
            Return ResourceManager.GetString("ScanningPath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property SelectProjectAndRolePageNoRedirect() As String
        Get
            Return ResourceManager.GetString("SelectProjectAndRolePageNoRedirect", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property SelectProjectAndRolePageWithRedirect() As String
        Get
            Return ResourceManager.GetString("SelectProjectAndRolePageWithRedirect", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property SelectProjectAndTemplatePageNoRedirect() As String
        Get
            Return ResourceManager.GetString("SelectProjectAndTemplatePageNoRedirect", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property SelectProjectAndTemplatePageWithRedirect() As String
        Get
            Return ResourceManager.GetString("SelectProjectAndTemplatePageWithRedirect", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ServerActionBodySeparators() As String
        Get
            Return ResourceManager.GetString("ServerActionBodySeparators", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ServerErrorPagePath() As String
        Get
            Return ResourceManager.GetString("ServerErrorPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property SessionIdAttribute() As String
        Get
            Return ResourceManager.GetString("SessionIdAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property SessionTag() As String
        Get
            Return ResourceManager.GetString("SessionTag", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property SilverlightVerificationPagePath() As String
        Get
            Return ResourceManager.GetString("SilverlightVerificationPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property SortArrowDownImagePath() As String
        Get
            Return ResourceManager.GetString("SortArrowDownImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property SortArrowUpImagePath() As String
        Get
            Return ResourceManager.GetString("SortArrowUpImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property TabIconPath() As String
        Get
            Return ResourceManager.GetString("TabIconPath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property TagAttribute() As String
        Get
            Return ResourceManager.GetString("TagAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property TaskIdAttribute() As String
        Get
            Return ResourceManager.GetString("TaskIdAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property TaskListPagePath() As String
        Get
            Return ResourceManager.GetString("TaskListPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property TaskPagePath() As String
        Get
            Return ResourceManager.GetString("TaskPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property TechSupportImagePath() As String
        Get
            Return ResourceManager.GetString("TechSupportImagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UrlSchemeHostSeparator() As String
        Get
            Return ResourceManager.GetString("UrlSchemeHostSeparator", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UseCustomAuthenticationAttribute() As String
        Get
            Return ResourceManager.GetString("UseCustomAuthenticationAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UseCustomAuthenticationKey() As String
        Get
            Return ResourceManager.GetString("UseCustomAuthenticationKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UseCustomFormLayout() As String
        Get
            Return ResourceManager.GetString("UseCustomFormLayout", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UseCustomFormLayoutAttribute() As String
        Get
            Return ResourceManager.GetString("UseCustomFormLayoutAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UserIdAttribute() As String
        Get
            Return ResourceManager.GetString("UserIdAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UserLanguageAttribute() As String
        Get
            Return ResourceManager.GetString("UserLanguageAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UserNameAttribute() As String
        Get
            Return ResourceManager.GetString("UserNameAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UserRoleAttribute() As String
        Get
            Return ResourceManager.GetString("UserRoleAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property VerifyDataPagePath() As String
        Get
            Return ResourceManager.GetString("VerifyDataPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property VerifyPagePath() As String
        Get
            Return ResourceManager.GetString("VerifyPagePath", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property WebServiceExternalHandlerSuffix() As String
        Get
            Return ResourceManager.GetString("WebServiceExternalHandlerSuffix", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property WebServiceHandlerSuffix() As String
        Get
            Return ResourceManager.GetString("WebServiceHandlerSuffix", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property WebServiceUrlAttribute() As String
        Get
            Return ResourceManager.GetString("WebServiceUrlAttribute", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ZeroDocumentVersion() As String
        Get
            Return ResourceManager.GetString("ZeroDocumentVersion", resourceCulture)
        End Get
    End Property
End Class

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")>  _
Public Class DocumentXmlSchema
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resources.DocumentXmlSchema", GetType(DocumentXmlSchema).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Public Shared ReadOnly Property BatchAssemblingValue() As String
        Get
            Return ResourceManager.GetString("BatchAssemblingValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property BatchTypeNamespace() As String
        Get
            Return ResourceManager.GetString("BatchTypeNamespace", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property BatchTypeNamespacePrefix() As String
        Get
            Return ResourceManager.GetString("BatchTypeNamespacePrefix", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property BatchTypeNode() As String
        Get
            Return ResourceManager.GetString("BatchTypeNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property BatchValidationValue() As String
        Get
            Return ResourceManager.GetString("BatchValidationValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ChildrenNode() As String
        Get
            Return ResourceManager.GetString("ChildrenNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property CommitDataVerificaionValue() As String
        Get
            Return ResourceManager.GetString("CommitDataVerificaionValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property CommitVerificaionValue() As String
        Get
            Return ResourceManager.GetString("CommitVerificaionValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property CorrectSkewByBlackSeparatorsKey() As String
        Get
            Return ResourceManager.GetString("CorrectSkewByBlackSeparatorsKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property CorrectSkewByBlackSquaresKey() As String
        Get
            Return ResourceManager.GetString("CorrectSkewByBlackSquaresKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property CorrectSkewByTextKey() As String
        Get
            Return ResourceManager.GetString("CorrectSkewByTextKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DataVerificationValue() As String
        Get
            Return ResourceManager.GetString("DataVerificationValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DefaultPriorityKey() As String
        Get
            Return ResourceManager.GetString("DefaultPriorityKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DefinitionNode() As String
        Get
            Return ResourceManager.GetString("DefinitionNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Degree180Value() As String
        Get
            Return ResourceManager.GetString("Degree180Value", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Degree270Value() As String
        Get
            Return ResourceManager.GetString("Degree270Value", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Degree90Value() As String
        Get
            Return ResourceManager.GetString("Degree90Value", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DeleteExportedDocumentsDelayKey() As String
        Get
            Return ResourceManager.GetString("DeleteExportedDocumentsDelayKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DeleteExportedDocumentsImmediatelyKey() As String
        Get
            Return ResourceManager.GetString("DeleteExportedDocumentsImmediatelyKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DestinationKey() As String
        Get
            Return ResourceManager.GetString("DestinationKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property DoubleVerificationMergeValue() As String
        Get
            Return ResourceManager.GetString("DoubleVerificationMergeValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property EdgeNode() As String
        Get
            Return ResourceManager.GetString("EdgeNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property EdgesNode() As String
        Get
            Return ResourceManager.GetString("EdgesNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ExceptionsValue() As String
        Get
            Return ResourceManager.GetString("ExceptionsValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ExportConfirmationValue() As String
        Get
            Return ResourceManager.GetString("ExportConfirmationValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ExportValue() As String
        Get
            Return ResourceManager.GetString("ExportValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property HighestValue() As String
        Get
            Return ResourceManager.GetString("HighestValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property HighValue() As String
        Get
            Return ResourceManager.GetString("HighValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property IdKey() As String
        Get
            Return ResourceManager.GetString("IdKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ImageProcessingOptionsNode() As String
        Get
            Return ResourceManager.GetString("ImageProcessingOptionsNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ImportValue() As String
        Get
            Return ResourceManager.GetString("ImportValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property InvertKey() As String
        Get
            Return ResourceManager.GetString("InvertKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property IsEnabledKey() As String
        Get
            Return ResourceManager.GetString("IsEnabledKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property IsHiddenKey() As String
        Get
            Return ResourceManager.GetString("IsHiddenKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property IsRequiredKey() As String
        Get
            Return ResourceManager.GetString("IsRequiredKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property LowestValue() As String
        Get
            Return ResourceManager.GetString("LowestValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property LowValue() As String
        Get
            Return ResourceManager.GetString("LowValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property MirrorKey() As String
        Get
            Return ResourceManager.GetString("MirrorKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property NameKey() As String
        Get
            Return ResourceManager.GetString("NameKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property NormalValue() As String
        Get
            Return ResourceManager.GetString("NormalValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property NoRotationValue() As String
        Get
            Return ResourceManager.GetString("NoRotationValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PostProcessStageNode() As String
        Get
            Return ResourceManager.GetString("PostProcessStageNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PrepareDataVerificationValue() As String
        Get
            Return ResourceManager.GetString("PrepareDataVerificationValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PrepareExportValue() As String
        Get
            Return ResourceManager.GetString("PrepareExportValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PrepareVerificationValue() As String
        Get
            Return ResourceManager.GetString("PrepareVerificationValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PreProcessStageNode() As String
        Get
            Return ResourceManager.GetString("PreProcessStageNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ProcessedValue() As String
        Get
            Return ResourceManager.GetString("ProcessedValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property PropertyNode() As String
        Get
            Return ResourceManager.GetString("PropertyNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property RecognitionValue() As String
        Get
            Return ResourceManager.GetString("RecognitionValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property RegistrationPropertiesNode() As String
        Get
            Return ResourceManager.GetString("RegistrationPropertiesNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property RemoveGarbageKey() As String
        Get
            Return ResourceManager.GetString("RemoveGarbageKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property RescanValue() As String
        Get
            Return ResourceManager.GetString("RescanValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property RotateKey() As String
        Get
            Return ResourceManager.GetString("RotateKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property RoutingSchemaNode() As String
        Get
            Return ResourceManager.GetString("RoutingSchemaNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ScriptValue() As String
        Get
            Return ResourceManager.GetString("ScriptValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property SelectedDefinitionsNode() As String
        Get
            Return ResourceManager.GetString("SelectedDefinitionsNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property StageNode() As String
        Get
            Return ResourceManager.GetString("StageNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property StagesNode() As String
        Get
            Return ResourceManager.GetString("StagesNode", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property StoreOnlyBWKey() As String
        Get
            Return ResourceManager.GetString("StoreOnlyBWKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property TreatImageAsPhotoKey() As String
        Get
            Return ResourceManager.GetString("TreatImageAsPhotoKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property TypeKey() As String
        Get
            Return ResourceManager.GetString("TypeKey", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UnattendedValue() As String
        Get
            Return ResourceManager.GetString("UnattendedValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property UserDefinedValue() As String
        Get
            Return ResourceManager.GetString("UserDefinedValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property VerificationValue() As String
        Get
            Return ResourceManager.GetString("VerificationValue", resourceCulture)
        End Get
    End Property
End Class
