<%@ Page Language="VB" Inherits="Login" Culture="auto" UICulture="auto" Theme="DefaultTheme" %>
<%-- Log-on page of the DataVerification station (the page behind LoginPath; code-behind Login.aspx.vb). --%>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN"
	"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
	<meta http-equiv="X-UA-Compatible" content="IE=Edge"/>
	<title><asp:Literal runat="server" Text="<%$ Resources:LoginPageKey.Title %>" /></title>
	<link rel="shortcut icon" href="<%$ Resources:NonLocalizedResources, TabIconPath %>" runat="server" />
	<script type="text/javascript" src="GlobalScripts.js"></script>
</head>
<body id="mainBody" runat="server">
<form id="mainForm" runat="server">
	<div class="global_MainDivClass">
		<asp:Image runat="server" ImageUrl="<%$ Resources:GlobalResources, StationLogoImagePath %>" />
		<div class="global_HorLineDivClass"><hr /></div>
		<div class="global_LanguageDivClass">
			<asp:Label runat="server" CssClass="global_LanguagePromptClass" Text="<%$ Resources:GlobalResources, LanguagePrompt %>" />
			<asp:DropDownList ID="languageCombo" runat="server" AutoPostBack="true" OnSelectedIndexChanged="LanguageChanged">
				<asp:ListItem Value="en" Text="<%$ Resources:GlobalResources, EnglishLanguage %>" />
				<asp:ListItem Value="ru" Text="<%$ Resources:GlobalResources, RussianLanguage %>" />
				<asp:ListItem Value="de" Text="<%$ Resources:GlobalResources, GermanLanguage %>" />
				<asp:ListItem Value="fr" Text="<%$ Resources:GlobalResources, FrenchLanguage %>" />
				<asp:ListItem Value="es" Text="<%$ Resources:GlobalResources, SpanishLanguage %>" />
				<asp:ListItem Value="it" Text="<%$ Resources:GlobalResources, ItalianLanguage %>" />
				<asp:ListItem Value="pl" Text="<%$ Resources:GlobalResources, PolishLanguage %>" />
				<asp:ListItem Value="cs" Text="<%$ Resources:GlobalResources, CzechLanguage %>" />
				<asp:ListItem Value="hu" Text="<%$ Resources:GlobalResources, HungarianLanguage %>" />
				<asp:ListItem Value="pt-BR" Text="<%$ Resources:GlobalResources, PortugueseBrazilianLanguage %>" />
				<asp:ListItem Value="sr" Text="<%$ Resources:GlobalResources, SerbianLanguage %>" />
				<asp:ListItem Value="ko" Text="<%$ Resources:GlobalResources, KoreanLanguage %>" />
				<asp:ListItem Value="zh-Hans" Text="<%$ Resources:GlobalResources, ChineseLanguage %>" />
			</asp:DropDownList>
		</div>
		<div class="login_RectangleDivClass">
			<div class="login_EnterTheStationClass"><asp:Literal runat="server" Text="<%$ Resources:EnterTheStation.Text %>" /></div>
			<div class="login_ErrorMessageLiteralClass"><asp:Literal ID="ErrorMessageLiteral" runat="server" /></div>
			<div><asp:Literal runat="server" Text="<%$ Resources:LoginPrompt.Text %>" /></div>
			<asp:TextBox ID="LoginTextBox" runat="server" CssClass="login_TextBoxClass" />
			<div><asp:Literal runat="server" Text="<%$ Resources:PasswordPrompt.Text %>" /></div>
			<asp:TextBox ID="PasswordTextBox" runat="server" TextMode="Password" CssClass="login_TextBoxClass" />
			<div class="login_LogOnDivClass">
				<asp:Button ID="LogOnButton" runat="server" Text="<%$ Resources:LogOnButton.Text %>" OnClick="LogOnButtonClicked" />
			</div>
		</div>
	</div>
</form>
</body>
</html>
