<%@ Page Language="VB" AutoEventWireup="true" Inherits="LoginPage" Theme="DefaultTheme" Culture="auto" UICulture="auto" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title><asp:Literal runat="server" Text="<%$ Resources:LoginPageKey.Title %>" /></title>
    <meta http-equiv="X-UA-Compatible" content="IE=Edge" />
    <link rel="shortcut icon" href="Images/favicon.ico" />
    <script type="text/javascript" src="GlobalScripts.js"></script>
</head>
<body id="mainBody" runat="server">
    <script type="text/javascript">
        registerUnloadTime();
    </script>
    <form id="mainForm" runat="server">
    <div class="login_MainDivClass">
        <div id="headerImage">
            <asp:Image ID="Image1" runat="server" ImageUrl="~/Images/logo.png" AlternateText="<%$ Resources:StationLogoKey.AlternateText %>" />
            <div class="global_HorizontalLineDivClass"><hr /></div>
        </div>
        <div class="login_EnterTheStationClass"><asp:Literal runat="server" Text="<%$ Resources:EnterKey.Text %>" /></div>
        <div class="login_ErrorMessageLiteralClass"><asp:Literal ID="ErrorMessageLiteral" runat="server" /></div>
        <div class="login_LoginLiteralClass"><asp:Literal runat="server" Text="<%$ Resources:LoginLiteralKey.Text %>" /></div>
        <asp:TextBox ID="LoginTextBox" runat="server" CssClass="login_LoginTextBoxClass" />
        <div class="login_LoginLiteralClass"><asp:Literal runat="server" Text="<%$ Resources:PasswordLiteralKey.Text %>" /></div>
        <asp:TextBox ID="PasswordTextBox" runat="server" TextMode="Password" CssClass="login_LoginTextBoxClass" />
        <div class="login_LogOnDivClass">
            <asp:Button ID="LogOnButton" runat="server" CssClass="login_LogOnButtonClass" Text="<%$ Resources:LogOnKey.Text %>" OnClick="LogOnButtonClicked" />
            <asp:HyperLink ID="RegistrationLink" runat="server" CssClass="login_RegistrationClass" NavigateUrl="RegistrationPage.aspx" Text="<%$ Resources:RegistrationKey.Text %>" />
        </div>
        <div class="login_LinkDivClass" align="center">
            <asp:HyperLink runat="server" CssClass="login_LinkClass" Target="_blank" NavigateUrl="<%$ Resources:HelpLinkKey.NavigateUrl %>" Text="<%$ Resources:HelpLinkKey.Text %>" />
        </div>
    </div>
    </form>
</body>
</html>
