Option Strict On
Option Explicit On


Imports Torlatix.WelleLia.WebStations
Namespace Global.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Class NonLocalizedResources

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
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Public Shared ReadOnly Property ApplicationServerHost() As String
            Get
                Return ResourceManager.GetString("ApplicationServerHost", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ApplicationServerUrlAttribute() As String
            Get
                Return ResourceManager.GetString("ApplicationServerUrlAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BackgroundGradientGrayImagePath() As String
            Get
                Return ResourceManager.GetString("BackgroundGradientGrayImagePath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BatchIdAttribute() As String
            Get
                Return ResourceManager.GetString("BatchIdAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BatchTypeIdAttribute() As String
            Get
                Return ResourceManager.GetString("BatchTypeIdAttribute", resourceCulture)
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

        Public Shared ReadOnly Property DvDocumentsIdsAttribute() As String
            Get
                Return ResourceManager.GetString("DvDocumentsIdsAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EnableCustomizationAttribute() As String
            Get
                Return ResourceManager.GetString("EnableCustomizationAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ErrorPath() As String
            Get
                Return ResourceManager.GetString("ErrorPath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EULAPagePath() As String
            Get
                Return ResourceManager.GetString("EULAPagePath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ExternalWebServiceUrl() As String
            Get
                Return ResourceManager.GetString("ExternalWebServiceUrl", resourceCulture)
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

        Public Shared ReadOnly Property HelpImagePath() As String
            Get
                Return ResourceManager.GetString("HelpImagePath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property HomePagePath() As String
            Get
                Return ResourceManager.GetString("HomePagePath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LanguageAttribute() As String
            Get
                Return ResourceManager.GetString("LanguageAttribute", resourceCulture)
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

        Public Shared ReadOnly Property MachineNameAttribute() As String
            Get
                Return ResourceManager.GetString("MachineNameAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NextDocumentIdAttribute() As String
            Get
                Return ResourceManager.GetString("NextDocumentIdAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PasswordAttribute() As String
            Get
                Return ResourceManager.GetString("PasswordAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PreviousDocumentIdAttribute() As String
            Get
                Return ResourceManager.GetString("PreviousDocumentIdAttribute", resourceCulture)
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

        Public Shared ReadOnly Property ScanningPath() As String
            Get
                Return ResourceManager.GetString("ScanningPath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ScanningWithoutPluginPath() As String
            Get
                Return ResourceManager.GetString("ScanningWithoutPluginPath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SelectProjectPagePath() As String
            Get
                Return ResourceManager.GetString("SelectProjectPagePath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ServerActionBodySeparators() As String
            Get
                Return ResourceManager.GetString("ServerActionBodySeparators", resourceCulture)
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

        Public Shared ReadOnly Property StageTypeAttribute() As String
            Get
                Return ResourceManager.GetString("StageTypeAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SwitchUserPagePath() As String
            Get
                Return ResourceManager.GetString("SwitchUserPagePath", resourceCulture)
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

        Public Shared ReadOnly Property UseCustomAuthentication() As String
            Get
                Return ResourceManager.GetString("UseCustomAuthentication", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UseCustomAuthenticationAttribute() As String
            Get
                Return ResourceManager.GetString("UseCustomAuthenticationAttribute", resourceCulture)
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

        Public Shared ReadOnly Property UserNameAttribute() As String
            Get
                Return ResourceManager.GetString("UserNameAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UserTokenAttribute() As String
            Get
                Return ResourceManager.GetString("UserTokenAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property WebServiceUrl() As String
            Get
                Return ResourceManager.GetString("WebServiceUrl", resourceCulture)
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
        
        Public Shared ReadOnly Property PersonalPagePath() As String
            Get
                Return ResourceManager.GetString("PersonalPagePath", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property EditProfilePagePath() As String
            Get
                Return ResourceManager.GetString("EditProfilePagePath", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
