<%@ Page Language="C#" AutoEventWireup="true" Inherits="CustomReportShow" Culture="auto" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" %>

<html xmlns="http://www.w3.org/1999/xhtml" >
<head id="Head2" runat="server"><title>Untitled Page</title></head>
<body>
    <form id="mainForm" runat="server">
    <asp:ScriptManager ID="scriptManager" runat="server" />
    <div>
    
    </div>
    </form>
</body>
</html>
