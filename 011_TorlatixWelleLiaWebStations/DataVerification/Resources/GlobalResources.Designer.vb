' The DataVerification site's global resources (values in GlobalResources.resx beside it; pages read them as Resources.GlobalResources and through GetGlobalResourceObject).
Option Strict On
Option Explicit On

Namespace Global.Resources

    '''<summary>A strongly-typed resource class, for looking up localized strings, etc.</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Class GlobalResources

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>Returns the cached ResourceManager instance used by this class.</summary>
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources.GlobalResources", GetType(GlobalResources).Assembly)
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

        Public Shared ReadOnly Property OperatorPrompt() As String
            Get
                Return ResourceManager.GetString("OperatorPrompt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ProjectPrompt() As String
            Get
                Return ResourceManager.GetString("ProjectPrompt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property StationLogoImagePath() As String
            Get
                Return ResourceManager.GetString("StationLogoImagePath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LanguagePrompt() As String
            Get
                Return ResourceManager.GetString("LanguagePrompt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EnglishLanguage() As String
            Get
                Return ResourceManager.GetString("EnglishLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RussianLanguage() As String
            Get
                Return ResourceManager.GetString("RussianLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property GermanLanguage() As String
            Get
                Return ResourceManager.GetString("GermanLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FrenchLanguage() As String
            Get
                Return ResourceManager.GetString("FrenchLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SpanishLanguage() As String
            Get
                Return ResourceManager.GetString("SpanishLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ItalianLanguage() As String
            Get
                Return ResourceManager.GetString("ItalianLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PolishLanguage() As String
            Get
                Return ResourceManager.GetString("PolishLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CzechLanguage() As String
            Get
                Return ResourceManager.GetString("CzechLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property HungarianLanguage() As String
            Get
                Return ResourceManager.GetString("HungarianLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PortugueseBrazilianLanguage() As String
            Get
                Return ResourceManager.GetString("PortugueseBrazilianLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SerbianLanguage() As String
            Get
                Return ResourceManager.GetString("SerbianLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property KoreanLanguage() As String
            Get
                Return ResourceManager.GetString("KoreanLanguage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ChineseLanguage() As String
            Get
                Return ResourceManager.GetString("ChineseLanguage", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
