<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="OpersatorsReportParametersUI.ascx.cs" Inherits="ASP.opersatorsreportparametersui_ascx" ClassName="opersatorsreportparametersui_ascx_view" %>
<%@ Register Src="~/ProjectSelector.ascx" TagName="ProjectSelector" TagPrefix="uc1" %>
<%@ Register Src="~/DateIntervalSelector.ascx" TagName="DateIntervalSelector" TagPrefix="uc2" %>
<%@ Register Src="~/OperatorStageSelector.ascx" TagName="OperatorStageSelector" TagPrefix="uc3" %>

<div style="padding-left: 15px">
    <div style="padding-top: 10px">
        <asp:Label ID="lblProject" runat="server" CssClass="lblProject" Style="text-align: left; display: block;"
            Text="<%$ Resources:Resource, MSG_LBL_PROJECT %>"></asp:Label>
        <uc1:ProjectSelector ID="projectSelector" runat="server" Width="320px" />
    </div>
    <div style="padding-top: 10px">
        <uc2:DateIntervalSelector ID="DateIntervalSelector" runat="server" Width="320px" />
    </div>
    <div style="padding-top: 10px">
        <uc3:OperatorStageSelector ID="OperatorStageSelector" runat="server" Width="320px"
            OnSelectedOperatorChange="SelectedOperator_Change" />
    </div>
</div>
<div style="padding-top: 10px; padding-left: 12px">
    <asp:CheckBox ID="chkDetails" runat="server" Text="<%$ Resources:Resource, MSG_OPERATORDOCUMENTDETAILS_REPORT_TITLE %>" />
</div>
<div style="padding-top: 10px; padding-left: 12px">
    <asp:CheckBox ID="chkFixErrorReport" runat="server" Visible="false" Text="<%$ Resources:Resource, MSG_CHK_CORRECTEDERORSREPORT %>" />
</div>
<div style="padding-top: 15px; padding-bottom: 15px; padding-left: 15px">
    <asp:Button ID="btnShowReport" runat="server" Text="<%$ Resources:Resource, MSG_BUTTON_SHOWREPORT %>" OnClick="btnShowReport_Click" />
</div>
