<%@ Page Language="VB" Inherits="Verification" Culture="auto" UICulture="auto" Theme="DefaultTheme" %>
<%-- Host page of the data verification application (part 009), the page behind VerificationPath (code-behind Verification.aspx.vb):
     the application reads its parameters from the body attributes through gsGetAttribute (GlobalScripts.js). --%>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN"
	"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
	<meta http-equiv="X-UA-Compatible" content="IE=Edge"/>
	<title><asp:Literal runat="server" Text="<%$ Resources:VerificationKey.Title %>" /></title>
	<link rel="shortcut icon" href="<%$ Resources:NonLocalizedResources, TabIconPath %>" runat="server" />
	<link rel="stylesheet" type="text/css" href="SilverlightPluginStyles.css" />
	<script type="text/javascript" src="GlobalScripts.js"></script>
	<script type="text/javascript">
	    // keeps the operator's work ticket alive while the application runs
	    window.setInterval(function () {
	        var request = new XMLHttpRequest();
	        request.open('GET', 'UpdateTicket.aspx?t=' + new Date().getTime(), true);
	        request.send(null);
	    }, 60000);
	</script>
</head>
<body id="mainBody" runat="server">
<form id="mainForm" runat="server" style="height: 100%">
	<div id="loader" style="padding: 50px; text-align: center;"><img src="Images/loader.gif" alt="" /></div>
	<div id="silverlightControlHost">
		<object id="silverlightApplication" data="data:application/x-silverlight-2," type="application/x-silverlight-2" width="100%" height="100%">
			<param name="source" value="DataVerification.xap" />
			<param name="onError" value="onSilverlightError" />
			<param name="onLoad" value="onSilverlightLoaded" />
			<param name="background" value="white" />
			<param name="minRuntimeVersion" value="5.0.61118.0" />
			<param name="autoUpgrade" value="true" />
			<param name="enableHtmlAccess" value="true" />
			<a href="http://www.microsoft.com/getsilverlight/" style="text-decoration: none">Microsoft Silverlight</a>
		</object>
		<iframe id="_sl_historyFrame" style="visibility: hidden; height: 0px; width: 0px; border: 0px"></iframe>
	</div>
</form>
</body>
</html>
