<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="ExceptionsReportParametersUI.ascx.cs"
    Inherits="ExceptionsReportParametersUI" %>
<%@ Register Src="DateIntervalSelector.ascx" TagName="DateIntervalSelector" TagPrefix="uc1" %>
<%@ Register Src="ProjectSelector.ascx" TagName="ProjectSelector" TagPrefix="uc2" %>
<%@ Register Src="SimpleProjectSelector.ascx" TagName="SimpleProjectSelector" TagPrefix="uc3" %>
<%@ Register Src="SeniorVerificatorSelector.ascx" TagName="SeniorVerificatorSelector" TagPrefix="uc4" %>
<div style="padding-left: 15px">
    <div style="padding-top: 10px">
        <asp:Label ID="lblProject" SkinID="none" CssClass="lblProject" Style="text-align: left" 
            Text="<%$Resources:Resource, MSG_LBL_PROJECT %>" runat="server" />
        <uc2:ProjectSelector ID="projectSelector" runat="server" Width="320px" />
    </div>
    <div style="padding-top: 10px">
        <uc1:DateIntervalSelector ID="DateIntervalSelector" Width="320px" runat="server" />
    </div>
    <div style="padding-top: 10px">
        <asp:CheckBox ID="chkDetails" runat="server" Text="<%$Resources:Resource, MSG_DIRECTOR_REPORT_INCLUDE_DETAILS %>" />
    </div>

    <div style="padding-top: 10px">
        <asp:Label ID="litVerificatorPrompt" CssClass="lblProject" runat="server" Style="text-align: left" 
            Text="<%$Resources:Resource, MSG_DIRECTOR_REPORT_SRVER_PROMPT %>" />
        <uc4:SeniorVerificatorSelector ID="SeniorVerificatorSelector" runat="server" />
    </div>
</div>
<div style="padding-top: 15px; padding-bottom: 15px; padding-left: 15px">
    <asp:Button ID="btnShowReport" runat="server" Text="<%$Resources:Resource, MSG_BUTTON_SHOWREPORT %>"
        OnClick="btnShowReport_Click" SkinID="" />
</div>
