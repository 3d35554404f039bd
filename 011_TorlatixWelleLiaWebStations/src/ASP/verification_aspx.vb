' Builds the Verification page's control tree at run time. The constructor records the page's
' virtual path and, once per process, the files it depends on. FrameworkInitialize then calls
' __BuildControlTree, which sets the culture and view-state options, writes the doctype, adds the
' head with its meta, title, icon, stylesheet and script literal, and adds the body with its
' Silverlight form. The inherited mainForm and mainBody fields are assigned during building, so
' the base class's Page_Load can write attributes onto the body.
Imports Torlatix.WelleLia.WebStations
Namespace Global.ASP

    Public Class verification_aspx
        Inherits Global.Verification
        Implements System.Web.IHttpHandler

        ''' <summary>
        ''' This flag is shared by every instance of the page, so the dependency setup runs only on
        ''' the first construction.
        ''' </summary>
        Private Shared __initialized As Boolean

        Private Shared __stringResource As Object

        ''' <summary>
        ''' Holds the wrapped dependency list from the first construction. FrameworkInitialize
        ''' attaches it to each instance.
        ''' </summary>
        Private Shared __fileDependencies As Object

        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Verification.aspx"
            ' One-time setup is shared by all instances. The file dependencies are read on the
            ' first construction only.
            If Not verification_aspx.__initialized Then
                ' New String(1) takes an upper bound, so this is a two-element array with indexes
                ' 0 and 1.
                Dim dependencies() As String = New String(1) {}
                dependencies(0) = "~/Verification.aspx"
                dependencies(1) = "~/Verification.aspx.vb"
                verification_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                verification_aspx.__initialized = True
            End If
        End Sub

        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlMeta
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlMeta = New System.Web.UI.HtmlControls.HtmlMeta()
            ' Renders http-equiv="X-UA-Compatible" with content "IE=Edge", which asks Internet
            ' Explorer to use its newest document mode.
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            __ctrl.Content = "IE=Edge"
            Return __ctrl
        End Function

        Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlTitle
            ' The title starts empty and is filled when Title is set at the end of
            ' __BuildControlTree.
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlTitle = New System.Web.UI.HtmlControls.HtmlTitle()
            Return __ctrl
        End Function

        Private Function __BuildControl__control5() As System.Web.UI.HtmlControls.HtmlLink
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlLink = New System.Web.UI.HtmlControls.HtmlLink()
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' The href comes from the global resource class "NonLocalizedResources", key
            ' "TabIconPath". If that resource is Nothing, Convert.ToString gives an empty string.
            __ctrl.Href = System.Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), System.Globalization.CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        Private Function __BuildControl__control6() As System.Web.UI.HtmlControls.HtmlLink
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlLink = New System.Web.UI.HtmlControls.HtmlLink()
            ' A relative href, which the browser resolves against the page's own directory.
            __ctrl.Href = "SilverlightPluginStyles.css"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return __ctrl
        End Function

        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlHead = New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim meta As System.Web.UI.HtmlControls.HtmlMeta = Me.__BuildControl__control3()
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            ' Children render in the order they are added, so the head holds meta, title, icon,
            ' stylesheet and then the script literal.
            __parser.AddParsedSubObject(meta)
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control4()
            __parser.AddParsedSubObject(title)
            Dim iconLink As System.Web.UI.HtmlControls.HtmlLink = Me.__BuildControl__control5()
            __parser.AddParsedSubObject(iconLink)
            Dim styleLink As System.Web.UI.HtmlControls.HtmlLink = Me.__BuildControl__control6()
            __parser.AddParsedSubObject(styleLink)
            __parser.AddParsedSubObject(New LiteralControl(PageLiterals.ScriptsHead))
            Return __ctrl
        End Function

        Private Function __BuildControlmainForm() As System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
            ' Assigning the inherited field lets the code-behind reach the form.
            Me.mainForm = __ctrl
            __ctrl.ID = "mainForm"
            ' Gives the form the full height of its container for the embedded object.
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "height:100%")
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(PageLiterals.SilverlightObject("DocumentEditor.xap")))
            Return __ctrl
        End Function

        Private Function __BuildControlmainBody() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("body")
            Me.mainBody = __ctrl
            __ctrl.ID = "mainBody"
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            ' This inline call runs while the body is being parsed, before the form exists. That
            ' means checkUnloadTime must already be defined by then.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
            Dim form As System.Web.UI.HtmlControls.HtmlForm = Me.__BuildControlmainForm()
            __parser.AddParsedSubObject(form)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Return __ctrl
        End Function

        Private Sub __BuildControlTree(ByVal __ctrl As verification_aspx)
            ' "auto" takes the culture from the browser's Accept-Language header.
            __ctrl.Culture = "auto"
            __ctrl.UICulture = "auto"
            ' An empty theme turns theming off for this page.
            __ctrl.Theme = ""
            __ctrl.EnableViewState = False
            __ctrl.MaintainScrollPositionOnPostBack = True
            ' Runs Verification's override straight after the culture options are set. The user's
            ' language is therefore in place before the resource lookups for the icon href and the
            ' Title.
            Me.InitializeCulture()
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As System.Web.UI.HtmlControls.HtmlHead = Me.__BuildControl__control2()
            __parser.AddParsedSubObject(head)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Dim body As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlmainBody()
            __parser.AddParsedSubObject(body)
            ' The closing tag is added last, after head and body, so the rendered document is
            ' complete.
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</html>"))
            ' This has to come after the head is added, because Page.Title writes into the header
            ' control and fails without one.
            __ctrl.Title = System.Convert.ToString(Me.GetLocalResourceObject("VerificationKey.Title"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            ' Attaches to this instance the shared dependency list built in the constructor.
            Me.AddWrappedFileDependencies(verification_aspx.__fileDependencies)
            ' Marks the request's collections for validation, so reading them later raises
            ' HttpRequestValidationException if they hold markup-like input.
            Me.Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 249384976
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
