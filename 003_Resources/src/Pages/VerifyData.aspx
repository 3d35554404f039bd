<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="VerifyData.aspx.vb" Inherits="Torlatix.WelleLia.WebStations.Verification.VerifyData"
    Codepage="65001" culture="auto" uiculture="auto" theme="" EnableViewState="false" MaintainScrollPositionOnPostBack="true"%>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN"
	"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="X-UA-Compatible" content="IE=Edge">
    <title></title>
    <link rel="shortcut icon" href="<%$ Resources:NonLocalizedResources, TabIconPath %>" />
    <link href="SilverlightPluginStyles.css" type="text/css" rel="stylesheet" />
</head>
<body id="mainBody" runat="server">
	<script type="text/javascript">
	    checkUnloadTime();
	</script>
<form id="mainForm" style="height: 100%;" runat="server">
</form>
</body>
</html>
