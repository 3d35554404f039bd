' The DataVerification site's global resources (values in NonLocalizedResources.resx beside it; pages read them as Resources.NonLocalizedResources and through GetGlobalResourceObject).
Option Strict On
Option Explicit On

Namespace Global.Resources

    '''<summary>A strongly-typed resource class, for looking up localized strings, etc.</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Class NonLocalizedResources

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>Returns the cached ResourceManager instance used by this class.</summary>
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources.NonLocalizedResources", GetType(NonLocalizedResources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>Overrides the current thread's CurrentUICulture property for all resource lookups using this class.</summary>
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Public Shared ReadOnly Property BackgroundGradientGrayImagePath() As String
            Get
                Return ResourceManager.GetString("BackgroundGradientGrayImagePath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property GetTaskPath() As String
            Get
                Return ResourceManager.GetString("GetTaskPath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property HelpImagePath() As String
            Get
                Return ResourceManager.GetString("HelpImagePath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LoginPath() As String
            Get
                Return ResourceManager.GetString("LoginPath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SelectProjectPath() As String
            Get
                Return ResourceManager.GetString("SelectProjectPath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SelectProjectPathWithoutRedirect() As String
            Get
                Return ResourceManager.GetString("SelectProjectPathWithoutRedirect", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TabIconPath() As String
            Get
                Return ResourceManager.GetString("TabIconPath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VerificationPath() As String
            Get
                Return ResourceManager.GetString("VerificationPath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LanguageAttribute() As String
            Get
                Return ResourceManager.GetString("LanguageAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UserIdAttribute() As String
            Get
                Return ResourceManager.GetString("UserIdAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UserRoleAttribute() As String
            Get
                Return ResourceManager.GetString("UserRoleAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FullUserNameAttribute() As String
            Get
                Return ResourceManager.GetString("FullUserNameAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MachineNameAttribute() As String
            Get
                Return ResourceManager.GetString("MachineNameAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UseCustomAuthenticationAttribute() As String
            Get
                Return ResourceManager.GetString("UseCustomAuthenticationAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FileServiceUrlAttribute() As String
            Get
                Return ResourceManager.GetString("FileServiceUrlAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property WebServiceUrlAttribute() As String
            Get
                Return ResourceManager.GetString("WebServiceUrlAttribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UserTokenAttribute() As String
            Get
                Return ResourceManager.GetString("UserTokenAttribute", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
