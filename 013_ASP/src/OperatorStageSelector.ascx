<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="OperatorStageSelector.ascx.cs" Inherits="ASP.operatorstageselector_ascx" ClassName="operatorstageselector_ascx_view" %>
<div>
    <asp:Literal ID="litOperator" runat="server" Text="<%$ Resources:Resource, MSG_LBL_OPERATOR %>"></asp:Literal>
</div>
<asp:DropDownList ID="ddlOperatorsList" runat="server" AutoPostBack="True" Width="200px"
    OnSelectedIndexChanged="ddlOperatorsList_SelectedIndexChanged"></asp:DropDownList>
<div style="padding-top:5px">
    <asp:Literal ID="litStage" runat="server" Text="<%$ Resources:Resource, MSG_LBL_STAGE %>"></asp:Literal>
</div>
<asp:DropDownList ID="ddlStagesList" runat="server" Width="200px"></asp:DropDownList>
