Imports System.Net
Imports Torlatix.WelleLia.WebStations.ApplicationServerApi

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The seeded operator of the stand-in, his log-on through the site, and the server as he sees it.</summary>
Public Module Station
    Public Const Login As String = "scanner"
    Public Const Password As String = "scanner"
    Public Const ProjectName As String = "Invoices"
    Public Const EulaSetting As String = "FrontOfficeConfirmedEULAVersion"

    ''' <summary>The application server (stand-in) through the site's own SOAP proxy, as the operator.</summary>
    Public Function Server() As WelleLiaWebServiceApiVersion2
        Return New WelleLiaWebServiceApiVersion2() With {
            .Url = "http://127.0.0.1/WelleLia10/Server/WebServices.dll?Handler=Version2",
            .Credentials = New NetworkCredential(Login, Password), .PreAuthenticate = True}
    End Function

    ''' <summary>Logs on through the log-on page (with the given query); accepts the EULA when the station asks for it.</summary>
    Public Function LogOn(Optional ByVal page As String = "Login.aspx") As Browser
        Dim b As New Browser()
        b.Get(page)
        b.Click("LogOnButton", New Dictionary(Of String, String) From {{"LoginTextBox", Login}, {"PasswordTextBox", Password}})
        If b.Page = "EULAPage.aspx" Then b.ClickText("Accept the EULA")
        Return b
    End Function

    ''' <summary>Logs on and opens the project with the given plug-in mode (Default, Full or WithoutScanning).</summary>
    Public Function OpenProject(ByVal pluginMode As String) As Browser
        Dim b = LogOn()
        b.Get("SelectProjectPage.aspx")
        b.Post(New Dictionary(Of String, String) From {{"pluginCombo", pluginMode}}, "pluginCombo")
        b.Post(New Dictionary(Of String, String), b.LinkTarget(ProjectName))
        Return b
    End Function
End Module
