Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.IO
Imports System.Resources
Imports System.Web.Compilation

''' <summary>
''' Resource provider of the DataVerification site (the same as the Capture site's) (web.config, globalization/resourceProviderFactoryType). Mono compiles an
''' App_GlobalResources folder at run time into classes Resources.GlobalResources/NonLocalizedResources that clash
''' with the same public classes of the site's library, and refuses to run; so the site's .resx files are compiled
''' into its assemblies instead: global ones into the library (Resources.&lt;classKey&gt;.resources), each page's
''' App_LocalResources file into this assembly (&lt;page&gt;.aspx.resources). Pages read them through
''' GetGlobalResourceObject and GetLocalResourceObject as before.
''' </summary>
Public Class SiteResourceProviderFactory
    Inherits ResourceProviderFactory

    Private Shared ReadOnly managers As New ConcurrentDictionary(Of String, ResourceManager)(StringComparer.OrdinalIgnoreCase)

    Public Overrides Function CreateGlobalResourceProvider(ByVal classKey As String) As IResourceProvider
        ' Mono hands the class key in with its namespace (Resources.GlobalResources), ASP.NET without it.
        Dim name As String = If(classKey.StartsWith("Resources.", StringComparison.Ordinal), classKey, "Resources." & classKey)
        Return New ManagerResourceProvider(managers.GetOrAdd(name,
            Function(n) New ResourceManager(n, GetType(Resources.GlobalResources).Assembly)))
    End Function

    Public Overrides Function CreateLocalResourceProvider(ByVal virtualPath As String) As IResourceProvider
        Return New ManagerResourceProvider(managers.GetOrAdd(Path.GetFileName(virtualPath),
            Function(n) New ResourceManager(n, GetType(SiteResourceProviderFactory).Assembly)))
    End Function

    Private NotInheritable Class ManagerResourceProvider
        Implements IResourceProvider

        Private ReadOnly _manager As ResourceManager

        Public Sub New(ByVal manager As ResourceManager)
            _manager = manager
        End Sub

        Public Function GetObject(ByVal resourceKey As String, ByVal culture As CultureInfo) As Object Implements IResourceProvider.GetObject
            Return _manager.GetObject(resourceKey, culture)
        End Function

        Public ReadOnly Property ResourceReader As IResourceReader Implements IResourceProvider.ResourceReader
            Get
                Return Nothing
            End Get
        End Property
    End Class
End Class
