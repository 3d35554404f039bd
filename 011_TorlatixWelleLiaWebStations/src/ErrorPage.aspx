<%@ Page language="vb" autoeventwireup="true" Theme="DefaultTheme" Culture="auto" UICulture="auto" meta:resourcekey="ErrorPageKey" Codebehind="ErrorPage.aspx.vb" Inherits="ErrorPage" %>

<%@ Import Namespace="Torlatix.WelleLia.WebStations.DataVerification" %>
<%@ Import Namespace="System.Globalization" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN"
	"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
	<meta http-equiv="X-UA-Compatible" content="IE=Edge" />
	<title></title>
	<link runat="server" rel="shortcut icon" href="<%$ Resources:NonLocalizedResources, TabIconPath %>" />
</head>
<body id="mainBody" runat="server">
<form id="mainForm" runat="server">
	<div class="errorPage_OuterDivClass">
		<table width="100%">
			<tr id="headerImage" runat="server">
				<td class="errorPage_LogoClass">
				<asp:Image 
					runat="server" 
					ImageUrl="<%$ Resources:GlobalResources, StationLogoImagePath %>" />
			</td>
			</tr>
			<tr id="headerSubimage" runat="server">
				<td>
				<asp:Image 
					runat="server" 
					CssClass="errorPage_GradientClass"
					ImageUrl="<%$ Resources:NonLocalizedResources, BackgroundGradientGrayImagePath %>" />
			</td>
			</tr>
			<tr id="headerUnderline" runat="server">
				<td class="errorPage_EmptyCellClass">&nbsp;</td>
			</tr>
			<tr><td>
				<asp:Label ID="captionLabel" CssClass="errorPage_CaptionClass" meta:resourcekey="CaptionLabelKey" 
					runat="server" />
			</td></tr>
			<tr><td style="padding-top: 10px;">
				<asp:Label ID="exceptionMessageLabel" CssClass="errorPage_ExceptionMessageClass" runat="server" />
			</td></tr>
			<tr><td style="padding-top: 50px;">
				<asp:Label ID="stackTraceCaption" CssClass="errorPage_StackTraceCaptionClass" meta:resourcekey="StackTraceLabelKey" 
					runat="server" />
			</td></tr>
			<tr><td style="padding-top: 10px;">
				<asp:Label ID="stackTraceLabel" CssClass="errorPage_StackTraceClass" runat="server" />
			</td></tr>
		</table>
	</div>
</form>
</body>
</html>
