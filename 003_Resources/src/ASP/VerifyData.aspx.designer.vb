Option Strict On
Option Explicit On

Imports Resources
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
    Public Class verifydata_aspx
        Inherits Global.Torlatix.WelleLia.WebStations.Verification.VerifyData
        Implements Global.System.Web.SessionState.IRequiresSessionState, Global.System.Web.IHttpHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.AppRelativeVirtualPath = "~/VerifyData.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies As String() = New String(0) {}
                dependencies(0) = "~/VerifyData.aspx"
                __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        '''<summary>
        '''Profile property.
        '''</summary>
        Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
            End Get
        End Property

        '''<summary>
        '''ApplicationInstance property.
        '''</summary>
        Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
            Get
                Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
            End Get
        End Property

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As HtmlMeta
            Dim meta As New HtmlMeta()
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            meta.Content = "IE=Edge"
            Return meta
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As HtmlTitle
            Dim titleControl As New HtmlTitle()
            Return titleControl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            link.Href = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CType(Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return link
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "SilverlightPluginStyles.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return link
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim meta As HtmlMeta = __BuildControl__control3()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(meta)
            Dim titleControl As HtmlTitle = __BuildControl__control4()
            parser.AddParsedSubObject(titleControl)
            Dim iconLink As HtmlLink = __BuildControl__control5()
            parser.AddParsedSubObject(iconLink)
            Dim styleLink As HtmlLink = __BuildControl__control6()
            parser.AddParsedSubObject(styleLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
            Return head
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlmainForm() As HtmlForm
            Dim form As New HtmlForm()
            mainForm = form
            form.ID = "mainForm"
            CType(form, IAttributeAccessor).SetAttribute("style", "height:100%")
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id=""silverlightControlHost"" style=""height:100%"">" & vbCrLf & "<object id=""silverlightPlugin"" data=""data:application/x-silverlight-2,"" type=""application/x-silverlight-2"" width=""100%"" height=""100%"">" & "<param name=""source"" value=""DataVerification.xap""/>" & "<param name=""onError"" value=""onSilverlightError""/>" & "<param name=""background"" value=""white""/>" & "<param name=""minRuntimeVersion"" value=""5.0.61118.0""/>" & "<param name=""autoUpgrade"" value=""true""/>" & "<a href=""UpgradeSilverlight.aspx"">Microsoft Silverlight</a></object>" & vbCrLf & "</div>" & vbCrLf))
            Return form
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlmainBody() As HtmlGenericControl
            Dim body As New HtmlGenericControl("body")
            mainBody = body
            body.ID = "mainBody"
            Dim parser As IParserAccessor = body
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
            Dim form As HtmlForm = __BuildControlmainForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return body
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As verifydata_aspx)
            __ctrl.Culture = "auto"
            __ctrl.UICulture = "auto"
            __ctrl.Theme = ""
            __ctrl.EnableTheming = False
            __ctrl.EnableViewState = False
            __ctrl.MaintainScrollPositionOnPostBack = True
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim body As HtmlGenericControl = __BuildControlmainBody()
            parser.AddParsedSubObject(body)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
        End Sub

        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            MyBase.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            MyBase.AddWrappedFileDependencies(__fileDependencies)
            MyBase.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return 249384976
        End Function

        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
