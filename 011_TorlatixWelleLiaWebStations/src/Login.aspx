<%@ Page Language="VB" Culture="auto" UICulture="auto" Theme="DefaultTheme" meta:resourcekey="LoginKey" MaintainScrollPositionOnPostback="true" Inherits="Login" Codebehind="Login.aspx.vb" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN"
	"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
	<meta http-equiv="X-UA-Compatible" content="IE=Edge"/>
	<title runat="server"></title>
    <link rel="shortcut icon" href="<%$Resources:NonLocalizedResources, TabIconPath%>" />
</head>
<body id="mainBody" runat="server">
	<script type="text/javascript">
	    registerUnloadTime();
	</script>
<form id="mainForm" runat="server">
	<div id="contentDiv" class="login_MainDivClass">
        <div id="headerImage" runat="server">
		    <asp:Image runat="server" ID="Image1" meta:resourcekey="StationLogoKey" ImageUrl="<%$Resources:GlobalResources, StationLogoImagePath%>" ApplyStyleSheetSkin="false" />
		    <div class="global_HorizontalLineDivClass">
			    <hr />
		    </div>
        </div>
		<div class="global_LanguageDivClass" id="languageDiv">
			<asp:Label runat="server" CssClass="global_LanguagePromptClass" Text="<%$Resources:GlobalResources, LanguagePrompt%>"></asp:Label>
			<asp:DropDownList runat="server" ID="languageCombo" OnSelectedIndexChanged="LanguageChanged" AutoPostBack="true" ApplyStyleSheetSkin="false">
				<asp:ListItem Value="en-US" Text="<%$Resources:GlobalResources, EnglishLanguage%>"></asp:ListItem>
                <asp:ListItem Value="en-GB" Text="<%$Resources:GlobalResources, EnglishLanguageUK%>"></asp:ListItem>
				<asp:ListItem Value="ru" Text="<%$Resources:GlobalResources, RussianLanguage%>"></asp:ListItem>
				<asp:ListItem Value="de" Text="<%$Resources:GlobalResources, GermanLanguage%>"></asp:ListItem>
				<asp:ListItem Value="fr" Text="<%$Resources:GlobalResources, FrenchLanguage%>"></asp:ListItem>
				<asp:ListItem Value="es" Text="<%$Resources:GlobalResources, SpanishLanguage%>"></asp:ListItem>
				<asp:ListItem Value="it" Text="<%$Resources:GlobalResources, ItalianLanguage%>"></asp:ListItem>
				<asp:ListItem Value="pl" Text="<%$Resources:GlobalResources, PolishLanguage%>"></asp:ListItem>
				<asp:ListItem Value="cs" Text="<%$Resources:GlobalResources, CzechLanguage%>"></asp:ListItem>
                <asp:ListItem Value="hu" Text="<%$Resources:GlobalResources, HungarianLanguage%>"></asp:ListItem>
                <asp:ListItem Value="pt-BR" Text="<%$Resources:GlobalResources, PortugueseBrazilianLanguage%>"></asp:ListItem>
                <asp:ListItem Value="sr" Text="<%$Resources:GlobalResources, SerbianLanguage%>"></asp:ListItem>
                <asp:ListItem Value="ar" Text="<%$Resources:GlobalResources, ArabicLanguage%>"></asp:ListItem>
                <asp:ListItem Value="ko" Text="<%$Resources:GlobalResources, KoreanLanguage%>"></asp:ListItem>
                <asp:ListItem Value="zh-Hans" Text="<%$Resources:GlobalResources, ChineseLanguage%>"></asp:ListItem>
			</asp:DropDownList>
		</div>
		<table align="center">
			<tr><td><div class="login_RectangleDivClass" id="loginDiv">
				<div class="login_EnterTheStationClass" id="loginTitle">
					<asp:Literal runat="server" meta:resourcekey="EnterTheStationKey"></asp:Literal>
				</div>
				<div class="login_ErrorMessageLiteralClass" id="loginError">
					<asp:Literal runat="server" ID="ErrorMessageLiteral"></asp:Literal>
				</div>
				<div class="login_LoginLiteralClass" id="loginText">
					<asp:Literal runat="server" meta:resourcekey="LoginLiteralKey"></asp:Literal>
				</div>
				<asp:TextBox ID="LoginTextBox" runat="server" CssClass="login_LoginTextBoxClass" ApplyStyleSheetSkin="false"></asp:TextBox>
				<div class="login_LoginLiteralClass" id="passwordText">
					<asp:Literal runat="server" meta:resourcekey="PasswordLiteralKey"></asp:Literal>
				</div>
				<asp:TextBox ID="PasswordTextBox" runat="server" TextMode="Password" CssClass="login_LoginTextBoxClass" ApplyStyleSheetSkin="false"></asp:TextBox>
				<div class="login_LogOnDivClass" id="logOnButtons">
					<asp:Button ID="LogOnButton" runat="server" CssClass="login_LogOnButtonClass" meta:resourcekey="LogOnButtonKey" ApplyStyleSheetSkin="false" OnClick="LogOnButtonClicked" />
					<asp:HyperLink ID="RegistrationLink" runat="server" CssClass="login_RegistrationClass" meta:resourcekey="RegistrationKey" ApplyStyleSheetSkin="false"></asp:HyperLink>
				</div>
			</div></td></tr>
		</table>
		<div align="center" class="login_LinkDivClass" id="footerDiv" runat="server">
			<asp:HyperLink CssClass="login_LinkClass" runat="server" Target="_blank" meta:resourcekey="HelpLinkKey" ApplyStyleSheetSkin="false"></asp:HyperLink>
			<asp:HyperLink CssClass="login_LinkClass" runat="server" Target="_blank" meta:resourcekey="EulaLinkKey" ApplyStyleSheetSkin="false"></asp:HyperLink>
		</div>
	</div>
</form>
</body>
</html>
