' Resource class of the DataVerification helpers (values in GlobalResources.resx beside it).
Option Strict On
Option Explicit On

Namespace DataVerification.Resources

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
                    resourceMan = New Global.System.Resources.ResourceManager("Torlatix.WelleLia.WebStations.DataVerification.Resources.GlobalResources", GetType(GlobalResources).Assembly)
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

        Public Shared ReadOnly Property AnyBatchType() As String
            Get
                Return ResourceManager.GetString("AnyBatchType", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DefaultBatchType() As String
            Get
                Return ResourceManager.GetString("DefaultBatchType", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ProtectionError() As String
            Get
                Return ResourceManager.GetString("ProtectionError", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TestProject() As String
            Get
                Return ResourceManager.GetString("TestProject", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
