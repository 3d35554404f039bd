<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="ServerAction.aspx.vb" Inherits="Torlatix.WelleLia.WebStations.Verification.ServerAction"
    Codepage="65001" MaintainScrollPositionOnPostBack="true" theme="DefaultTheme" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN"
	"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
	<head runat="server">
		<title></title>
	</head>
	<body><form id="mainForm" runat="server"></form></body>
</html>
