<%@ Page Language="VB" Inherits="GetTask" Culture="auto" UICulture="auto" Theme="DefaultTheme" %>
<%-- Task page of the DataVerification station (GetTaskPath): the controls and handlers of GetTask.aspx.vb and its designer. --%>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN"
	"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
	<meta http-equiv="X-UA-Compatible" content="IE=Edge"/>
	<title></title>
	<link rel="shortcut icon" href="<%$ Resources:NonLocalizedResources, TabIconPath %>" runat="server" />
	<script type="text/javascript" src="GlobalScripts.js"></script>
</head>
<body id="mainBody" runat="server">
	<script type="text/javascript">
	    checkUnloadTime();
	</script>
<form id="mainForm" runat="server">
	<div class="global_MainDivClass">
		<div id="headerDiv" runat="server" style="position: relative;">
			<asp:Image runat="server" ImageUrl="<%$ Resources:GlobalResources, StationLogoImagePath %>" />
			<div class="task_InfoDivClass">
				<table>
					<tr><td class="task_InfoCellClass"><asp:Label ID="projectLabel" runat="server" /></td></tr>
					<tr><td class="task_InfoCellClass"><asp:Label ID="operatorLabel" runat="server" /></td></tr>
					<tr><td class="task_InfoCellClass">
						<asp:LinkButton ID="selectProjectButton" runat="server" Text="<%$ Resources:SelectProjectKey.Text %>" OnClick="selectProjectButton_Clicked" />
						&nbsp;
						<asp:LinkButton ID="logOffButton" runat="server" Text="<%$ Resources:LogOffKey.Text %>" OnClick="logOffButton_Clicked" />
					</td></tr>
				</table>
			</div>
		</div>
		<div id="headerUnderline" runat="server" class="global_HorLineDivClass"><hr /></div>
		<div class="global_LanguageDivClass">
			<asp:Label ID="Label1" runat="server" CssClass="global_LanguagePromptClass" Text="<%$ Resources:GlobalResources, LanguagePrompt %>" />
			<asp:DropDownList ID="languageCombo" runat="server" AutoPostBack="true" OnSelectedIndexChanged="languageCombo_IndexChanged">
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
		<div class="task_OuterDivClass">
			<div class="task_InfoLiteralDivClass"><asp:Literal ID="taskInfoLiteral" runat="server" /></div>
			<asp:Button ID="getTaskButton" runat="server" CssClass="task_ButtonClass" OnCommand="getTaskButton_Command" />
		</div>
		<div id="footerDiv" runat="server" class="task_LinkDivClass">
			<asp:HyperLink runat="server" Target="_blank" NavigateUrl="<%$ Resources:HelpLinkKey.NavigateUrl %>" Text="<%$ Resources:HelpLinkKey.Text %>" />
		</div>
	</div>
</form>
</body>
</html>
