''' <summary>
''' Literal HTML of the compiled page classes (namespace ASP). Those classes read these blocks from the string
''' resource of their precompiled assembly, which is not in the tree; they take them from here instead: the script
''' includes of the page heads, the header tables, and the object tags that host the Silverlight applications
''' (the .xap files sit next to Login.aspx in the site folder).
''' </summary>
Public Module PageLiterals
    ''' <summary>Head scripts of every page: GlobalScripts.js holds the functions the pages and applications call.</summary>
    Public Const ScriptsHead As String = vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf

    ''' <summary>Head scripts of the log-on page: jQuery (Debian's libjs-jquery, laid out into Scripts/) for its old-browser warning.</summary>
    Public Const LoginHead As String = vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery.min.js""></script>" & ScriptsHead

    ''' <summary>Opens the header table of the project and EULA pages (role title, operator name, log-off link).</summary>
    Public Const HeaderTableStart As String = vbCrLf & vbTab & "<table width=""100%"" id=""headerInnerTable"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & "<td>" & vbCrLf

    ''' <summary>Closes the logo row of the EULA page and opens its header table.</summary>
    Public Const EulaHeaderStart As String = vbCrLf & vbTab & "<div class=""global_HorizontalLineDivClass""><hr /></div>" & vbCrLf & vbTab & "</td></tr>" & vbCrLf & vbTab & "<tr><td>" & HeaderTableStart

    ''' <summary>Install link at the end of the Silverlight upgrade page.</summary>
    Public Const UpgradeSilverlightEnd As String = vbCrLf & vbTab & "</td></tr>" & vbCrLf & vbTab & "<tr><td style=""padding-top: 20px;"">" & vbCrLf & vbTab &
        "<a href=""http://www.microsoft.com/getsilverlight/"" class=""login_LinkClass"">Microsoft Silverlight</a>" & vbCrLf & vbTab & "</td></tr>" & vbCrLf & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf

    ''' <summary>Head of the batch page without the scanning plug-in: scripts and its load handler.</summary>
    Public Const ScanningWithoutPluginHead As String = ScriptsHead &
        vbTab & "<script type=""text/javascript"">" & vbCrLf &
        vbTab & "    function curPageLoaded() { pageLoaded(); }" & vbCrLf &
        vbTab & "    function checkAllImages(box) { var boxes = document.getElementsByTagName('input');" & vbCrLf &
        vbTab & "        for (var i = 0; i < boxes.length; i++) { if (boxes[i].type == 'checkbox' && boxes[i].id.indexOf('isImageCheckedBox') >= 0) boxes[i].checked = box.checked; } }" & vbCrLf &
        vbTab & "</script>" & vbCrLf

    ''' <summary>
    ''' The object tag that hosts a Silverlight application: the application reads the page's body attributes through
    ''' gsGetAttribute (GlobalScripts.js); without the plug-in the browser shows the install link instead.
    ''' </summary>
    Public Function SilverlightObject(ByVal xapFile As String) As String
        Return vbCrLf & vbTab & "<div id=""silverlightControlHost"" style=""height:100%"">" & vbCrLf &
            vbTab & "<object id=""silverlightApplication"" data=""data:application/x-silverlight-2,"" type=""application/x-silverlight-2"" width=""100%"" height=""100%"">" & vbCrLf &
            vbTab & "  <param name=""source"" value=""" & xapFile & """ />" & vbCrLf &
            vbTab & "  <param name=""onError"" value=""onSilverlightError"" />" & vbCrLf &
            vbTab & "  <param name=""onLoad"" value=""onSilverlightLoaded"" />" & vbCrLf &
            vbTab & "  <param name=""background"" value=""white"" />" & vbCrLf &
            vbTab & "  <param name=""minRuntimeVersion"" value=""5.0.61118.0"" />" & vbCrLf &
            vbTab & "  <param name=""autoUpgrade"" value=""true"" />" & vbCrLf &
            vbTab & "  <param name=""enableHtmlAccess"" value=""true"" />" & vbCrLf &
            vbTab & "  <a href=""UpgradeSilverlight.aspx"" style=""text-decoration:none"">Microsoft Silverlight</a>" & vbCrLf &
            vbTab & "</object>" & vbCrLf &
            vbTab & "<iframe id=""_sl_historyFrame"" style=""visibility:hidden;height:0px;width:0px;border:0px""></iframe>" & vbCrLf &
            vbTab & "</div>" & vbCrLf
    End Function
End Module
