<%@ Page Language="C#" AutoEventWireup="true" CodeBehind="PrintVersion.aspx.cs" Inherits="PrintVersion"
    UICulture="auto" Culture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never"
    MaintainScrollPositionOnPostBack="true" Title="<%$ Resources:Resource, PRINT_VERSION_PAGE_TITLE %>" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server"></head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="scriptManager" runat="server" />
    </form>
</body>
</html>
