<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="SaveAttachment.aspx.vb"
	Inherits="Torlatix.WelleLia.WebStations.Verification.SaveAttachment" Codepage="65001"
    maintainscrollpositiononpostback="true" theme="DefaultTheme" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN"
	"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
	<head runat="server">
		<title></title>
	</head>
	<body><form runat="server"></form></body>
</html>
