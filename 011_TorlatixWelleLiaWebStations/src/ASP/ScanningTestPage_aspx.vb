' Builds a fixed page in code that hosts an embedded object: a title reading Scanning, a head that
' adds PageLiterals.ScriptsHead, and a form whose only content is the markup
' PageLiterals.SilverlightObject returns for Scanning.xap. FrameworkInitialize builds the tree,
' registers the dependency list the first constructor prepared, and turns on request validation.
' Unlike the home page, this class derives from Page directly, sets no culture, and reports
' SupportAutoEvents as False.
Imports Torlatix.WelleLia.WebStations
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
    Public Class scanningtestpage_aspx
        Inherits System.Web.UI.Page
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Assigned in BuildForm1, so it refers to the form instance placed in the tree.
        ''' </summary>
        Protected form1 As HtmlForm
        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/ScanningTestPage.aspx"
            If Not initialized Then
                ' New String(0) gives a single element, so only the markup file is listed as a
                ' dependency.
                Dim dependencies As String() = New String(0) {}
                dependencies(0) = "~/ScanningTestPage.aspx"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
            Get
                ' CType throws an InvalidCastException if the context profile is not a
                ' DefaultProfile.
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' False stops the page from wiring Page_ methods to events by name; this class has
                ' no such methods.
                Return False
            End Get
        End Property

        Protected ReadOnly Property ApplicationInstance() As global_asax
            Get
                ' Casts the running application instance to global_asax; a different application
                ' type would make the cast throw.
                Return CType(Me.Context.ApplicationInstance, global_asax)
            End Get
        End Property

        <DebuggerNonUserCode>
        Private Function BuildTitleControl() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Scanning"))
            Return title
        End Function

        <DebuggerNonUserCode>
        Private Function BuildHeadControl() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitleControl()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            parser.AddParsedSubObject(New LiteralControl(PageLiterals.ScriptsHead))
            Return head
        End Function

        <DebuggerNonUserCode>
        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            ' Full height lets the embedded object inside the form stretch to fill the window.
            DirectCast(form, IAttributeAccessor).SetAttribute("style", "height:100%")
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(PageLiterals.SilverlightObject("Scanning.xap")))
            Return form
        End Function

        <DebuggerNonUserCode>
        Private Sub BuildControlTree(ByVal page As scanningtestpage_aspx)
            ' Culture and UICulture are left unset here, so InitializeCulture runs with the page's
            ' defaults.
            page.Theme = "DefaultTheme"
            page.MaintainScrollPositionOnPostBack = True
            InitializeCulture()
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
            Dim head As HtmlHead = BuildHeadControl()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & vbTab))
            Dim form As HtmlForm = BuildForm1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation after the tree is built, so the form, query and cookie
            ' collections are checked when they are read.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 783430533
        End Function

        <DebuggerNonUserCode>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
