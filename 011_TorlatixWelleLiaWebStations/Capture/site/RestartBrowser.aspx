<%@ Page Language="VB" Inherits="RestartBrowser" Culture="auto" UICulture="auto" Theme="DefaultTheme" %>
<%-- Markup of the restart-browser page (the page has code-behind and designer fields only): the controls its code uses. --%>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN"
	"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
	<meta http-equiv="X-UA-Compatible" content="IE=Edge"/>
	<title><asp:Literal runat="server" Text="<%$ Resources:RestartBrowserKey.Title %>" /></title>
	<link rel="shortcut icon" href="<%$ Resources:NonLocalizedResources, TabIconPath %>" runat="server" />
	<script type="text/javascript" src="GlobalScripts.js"></script>
</head>
<body id="mainBody" runat="server">
<form id="mainForm" runat="server">
	<div class="errorPage_OuterDivClass">
		<table width="100%">
			<tr id="headerImage" runat="server"><td>
				<asp:Image runat="server" ImageUrl="<%$ Resources:GlobalResources, StationLogoImagePath %>" />
			</td></tr>
			<tr id="headerSubimage" runat="server"><td class="errorPage_GradientClass"></td></tr>
			<tr id="headerUnderline" runat="server"><td><div class="global_HorizontalLineDivClass"><hr /></div></td></tr>
			<tr><td>
				<asp:Label runat="server" Font-Bold="true" Text="<%$ Resources:BriefLabelKey.Text %>" />
			</td></tr>
			<tr><td style="padding-top: 20px;">
				<asp:Label runat="server" Text="<%$ Resources:FullLabelKey.Text %>" />
			</td></tr>
		</table>
	</div>
</form>
</body>
</html>
