<%@ Page Language="C#" AutoEventWireup="true" CodeBehind="ReportShow.aspx.cs"  Inherits="ReportShow" Theme="DefaultTheme"%>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head id="head" runat="server">
    <title></title>
    <link rel="SHORTCUT ICON" href="~/Images/Logo_StMonitoring_16x16.ico" type="image/x-icon" />
</head>
<body>
    <form id="mainForm" runat="server">
    <asp:ScriptManager ID="scriptManager" runat="server" />
    <div>
    </div>
    </form>
</body>
</html>
