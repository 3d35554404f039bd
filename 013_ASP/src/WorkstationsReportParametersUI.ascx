<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="WorkstationsReportParametersUI.ascx.cs"
    Inherits="WorkstationsReportParametersUI" %>
<%@ Register Src="SimpleProjectSelector.ascx" TagName="SimpleProjectSelector" TagPrefix="uc4" %>

<%@ Register Src="DateIntervalSelector.ascx" TagName="DateIntervalSelector" TagPrefix="uc1" %>
<%@ Register Src="ProjectSelector.ascx" TagName="ProjectSelector" TagPrefix="uc2" %>
<div style="padding-left: 15px">
    <div style="padding-top: 10px">
        <asp:Label ID="lblProject" CssClass="lblProject" Style="text-align: left; display: block;" 
            Text="<%$Resources:Resource, MSG_LBL_PROJECT %>" runat="server" />
        <uc2:ProjectSelector ID="projectSelector" runat="server" Width="320px" />
    </div>
    <div style="padding-top: 10px">
        <uc1:DateIntervalSelector ID="DateIntervalSelector" Width="320px" runat="server" />
    </div>
</div>
<div style="padding-top: 15px; padding-bottom: 15px; padding-left: 15px">
    <asp:Button ID="btnShowReport" runat="server" Text="<%$Resources:Resource, MSG_BUTTON_SHOWREPORT %>"
        OnClick="btnShowReport_Click" SkinID="" />
</div>
