' Resource class of the DataVerification helpers (values in NonLocalizedResources.resx beside it).
Option Strict On
Option Explicit On

Namespace DataVerification.Resources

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
                    resourceMan = New Global.System.Resources.ResourceManager("Torlatix.WelleLia.WebStations.DataVerification.Resources.NonLocalizedResources", GetType(NonLocalizedResources).Assembly)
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

        Public Shared ReadOnly Property ApplicationServerKey() As String
            Get
                Return ResourceManager.GetString("ApplicationServerKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BatchIdKey() As String
            Get
                Return ResourceManager.GetString("BatchIdKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BatchTypeIdKey() As String
            Get
                Return ResourceManager.GetString("BatchTypeIdKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CurrentBatchTypeNameKey() As String
            Get
                Return ResourceManager.GetString("CurrentBatchTypeNameKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CurrentProjectNameKey() As String
            Get
                Return ResourceManager.GetString("CurrentProjectNameKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DatabaseGuidParameter() As String
            Get
                Return ResourceManager.GetString("DatabaseGuidParameter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ErrorPagePath() As String
            Get
                Return ResourceManager.GetString("ErrorPagePath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EventLogName() As String
            Get
                Return ResourceManager.GetString("EventLogName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EventSourceName() As String
            Get
                Return ResourceManager.GetString("EventSourceName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ExternalWebFileServiceUrl() As String
            Get
                Return ResourceManager.GetString("ExternalWebFileServiceUrl", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ExternalWebServiceUrl() As String
            Get
                Return ResourceManager.GetString("ExternalWebServiceUrl", resourceCulture)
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

        Public Shared ReadOnly Property FullNameKey() As String
            Get
                Return ResourceManager.GetString("FullNameKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PrincipalCookieName() As String
            Get
                Return ResourceManager.GetString("PrincipalCookieName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ProjectKey() As String
            Get
                Return ResourceManager.GetString("ProjectKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ProjectStringDelimiter() As String
            Get
                Return ResourceManager.GetString("ProjectStringDelimiter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SessionIdKey() As String
            Get
                Return ResourceManager.GetString("SessionIdKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SessionTag() As String
            Get
                Return ResourceManager.GetString("SessionTag", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property StateCookieName() As String
            Get
                Return ResourceManager.GetString("StateCookieName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TaskCommentKey() As String
            Get
                Return ResourceManager.GetString("TaskCommentKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TaskIdKey() As String
            Get
                Return ResourceManager.GetString("TaskIdKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TicketIdKey() As String
            Get
                Return ResourceManager.GetString("TicketIdKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UserIdKey() As String
            Get
                Return ResourceManager.GetString("UserIdKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UserLanguageKey() As String
            Get
                Return ResourceManager.GetString("UserLanguageKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UserRoleKey() As String
            Get
                Return ResourceManager.GetString("UserRoleKey", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property WebFileServiceUrl() As String
            Get
                Return ResourceManager.GetString("WebFileServiceUrl", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property WebServiceUrl() As String
            Get
                Return ResourceManager.GetString("WebServiceUrl", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
