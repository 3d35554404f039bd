Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports System.Web.Compilation

''' <summary>
''' Resource provider of the 011 sites (web.config, globalization/resourceProviderFactoryType). Mono compiles an
''' App_GlobalResources folder at run time into classes Resources.GlobalResources/NonLocalizedResources that clash
''' with the same public classes of this library, and refuses to run; so each site's .resx files are compiled into
''' its assemblies instead: global ones as Resources.&lt;classKey&gt;.resources, each page's App_LocalResources file
''' as &lt;page&gt;.aspx.resources. Pages read them through GetGlobalResourceObject and GetLocalResourceObject as
''' before. The site's own assemblies are searched first and this library last, so a site's resources win over the
''' Capture resources kept here.
''' </summary>
Public Class SiteResourceProviderFactory
    Inherits ResourceProviderFactory

    Private Shared ReadOnly managers As New ConcurrentDictionary(Of String, ResourceManager)(StringComparer.OrdinalIgnoreCase)

    Public Overrides Function CreateGlobalResourceProvider(ByVal classKey As String) As IResourceProvider
        ' Mono hands the class key in with its namespace (Resources.GlobalResources), ASP.NET without it.
        Dim name As String = If(classKey.StartsWith("Resources.", StringComparison.Ordinal), classKey, "Resources." & classKey)
        Return New ManagerResourceProvider(managers.GetOrAdd(name, AddressOf createManager))
    End Function

    Public Overrides Function CreateLocalResourceProvider(ByVal virtualPath As String) As IResourceProvider
        Return New ManagerResourceProvider(managers.GetOrAdd(Path.GetFileName(virtualPath), AddressOf createManager))
    End Function

    Private Shared Function createManager(ByVal baseName As String) As ResourceManager
        Dim library As Assembly = GetType(SiteResourceProviderFactory).Assembly
        For Each candidate As Assembly In AppDomain.CurrentDomain.GetAssemblies()
            If candidate Is library OrElse candidate.IsDynamic Then Continue For
            Try
                If Array.IndexOf(candidate.GetManifestResourceNames(), baseName & ".resources") >= 0 Then
                    Return New ResourceManager(baseName, candidate)
                End If
            Catch ex As NotSupportedException
            End Try
        Next
        Return New ResourceManager(baseName, library)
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
