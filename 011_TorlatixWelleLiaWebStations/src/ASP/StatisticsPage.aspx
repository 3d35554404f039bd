<%@ Page Language="VB" AutoEventWireup="true" CodeBehind="StatisticsPage.aspx.vb" Theme="DefaultTheme"
	Inherits="StatisticsPage" %>

<%@ Import Namespace="Torlatix.WelleLia.WebStations.DataVerification" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Strict//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-strict.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
	<title></title>
</head>
<body class="mainMenuBody">
<form id="mainForm" runat="server" class="scrollableFormReloadWorkaround">
	<div style="float: left; padding-bottom: 10px;">
		<div class="columnsDivTable">
			<div class="percentageRow">
				<div class="columnCell" style="width: 15%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<input type="button" onclick="location.reload(true);" id="reloadButton" class="buttonClass" value="<%=Resources.NonLocalizedResources.ReloadButtonText%>" />
				</div>
				<div class="columnCell" style="width: 69%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;" ><%=Resources.GlobalResources.ProjectLabel%><asp:Label CssClass="labelClass" runat="server" ID="projectNameLabel" /></span>
				</div>
				<div class="columnCell" style="width: 15%; text-align: right; vertical-align: middle;">
					<input type="button" onclick='window.location.href = "<%= Session("returnUrl") %>";' class="buttonClass" id="returnButton" value="<%=Resources.NonLocalizedResources.ReturnButtonText%>" />
				</div>
			</div>
			<div class="percentageRow">
				<div class="columnCell" style="width: 15%; text-align: left; height: 25px; padding-right: 5px;"></div>
				<div class="columnCell" style="width: 69%; text-align: left; height: 25px; padding-right: 5px;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.GlobalResources.OperatorLabel%><asp:Label CssClass="captionClass" runat="server" ID="operatorNameLabel" /></span>
				</div>
				<div class="columnCell" style="width: 15%; text-align: right; height: 25px;"></div>
			</div>
		</div>
	</div>
	<div style="float: left;">
		<div class="columnsDivTable">
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 99%; text-align: center; height: 120px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: middle; font-size: 1.5em;"><%=Resources.NonLocalizedResources.ShowByLabel%>&nbsp;</span>
					<asp:DropDownList runat="server" ID="periodDropDown" 
						CssClass="inputFieldClass" style="font-size: 1.5em; vertical-align: middle; width: 180px;" AutoPostBack="true" 
						OnSelectedIndexChanged="periodDropDown_SelectedIndexChanged"> 
						<asp:ListItem Value="day" meta:resourcekey="day" />
						<asp:ListItem Value="week" meta:resourcekey="week" />
						<asp:ListItem Value="month" meta:resourcekey="month" />
					</asp:DropDownList>
					<br />
					<asp:Label CssClass="labelClass" runat="server" ID="periodStartLabel" style="font-size: 1.5em;" />
				</div>
			</div>
			<div class="rowSpacing">&nbsp</div>
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 49%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.NonLocalizedResources.TasksLabel%></span>
				</div>
				<div class="columnCell" style="width: 50%; text-align: center; padding-right: 5px; vertical-align: middle;">
					<asp:Label CssClass="labelClass" runat="server" ID="tasksLabel" />
				</div>
			</div>
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 49%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.NonLocalizedResources.VerifiedTasksLabel%></span>
				</div>
				<div class="columnCell" style="width: 50%; text-align: center; padding-right: 5px; vertical-align: middle;">
					<asp:Label CssClass="labelClass" runat="server" ID="verifiedTasksLabel" />
				</div>
			</div>
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 49%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.NonLocalizedResources.CanceledTasksLabel%></span>
				</div>
				<div class="columnCell" style="width: 50%; text-align: center; padding-right: 5px; vertical-align: middle;">
					<asp:Label CssClass="labelClass" runat="server" ID="canceledTasksLabel" />
				</div>
			</div>
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 49%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.NonLocalizedResources.TasksSentToExceptionsLabel%></span>
				</div>
				<div class="columnCell" style="width: 50%; text-align: center; padding-right: 5px; vertical-align: middle;">
					<asp:Label CssClass="labelClass" runat="server" ID="taskSentToExceptionsLabel" />
				</div>
			</div>
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 49%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.NonLocalizedResources.TimePerTaskLabel%></span>
				</div>
				<div class="columnCell" style="width: 50%; text-align: center; padding-right: 5px; vertical-align: middle;">
					<asp:Label CssClass="labelClass" runat="server" ID="timePerTaskLabel" />
				</div>
			</div>
			<div class="rowSpacing">&nbsp</div>
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 49%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.NonLocalizedResources.VerifiedDocumentsLabel%></span>
				</div>
				<div class="columnCell" style="width: 50%; text-align: center; padding-right: 5px; vertical-align: middle;">
					<asp:Label CssClass="labelClass" runat="server" ID="verifiedDocumentsLabel" />
				</div>
			</div>
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 49%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.NonLocalizedResources.VerifiedPagesLabel%></span>
				</div>
				<div class="columnCell" style="width: 50%; text-align: center; padding-right: 5px; vertical-align: middle;">
					<asp:Label CssClass="labelClass" runat="server" ID="verifiedPagesLabel" />
				</div>
			</div>
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 49%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.NonLocalizedResources.ConfirmedCharactersLabel%></span>
				</div>
				<div class="columnCell" style="width: 50%; text-align: center; padding-right: 5px; vertical-align: middle;">
					<asp:Label CssClass="labelClass" runat="server" ID="confirmedCharactersLabel" />
				</div>
			</div>
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 49%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.NonLocalizedResources.PostponedCharactersLabel%></span>
				</div>
				<div class="columnCell" style="width: 50%; text-align: center; padding-right: 5px; vertical-align: middle;">
					<asp:Label CssClass="labelClass" runat="server" ID="postponedCharactersLabel" />
				</div>
			</div>
			<div class="rowSpacing">&nbsp</div>
			<div class="fixedHeightRow">
				<div class="columnCell" style="width: 49%; text-align: left; padding-right: 5px; vertical-align: middle;">
					<span class="labelClass" style="vertical-align: inherit;"><%=Resources.NonLocalizedResources.TotalTimeOfVerificationLabel%></span>
				</div>
				<div class="columnCell" style="width: 50%; text-align: center; padding-right: 5px; vertical-align: middle;">
					<asp:Label CssClass="labelClass" runat="server" ID="totalTimeLabel" />
				</div>
			</div>
		</div>
	</div>
</form>
</body>
</html>
