<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="StageSelector.ascx.cs" Inherits="ASP.stageselector_ascx" ClassName="stageselector_ascx_view" %>
<asp:DropDownList ID="stagesList" runat="server" Width="200px">
    <asp:ListItem Value="-1" Text="<%$ Resources:Resource, ALL_STAGES_ITEM %>"></asp:ListItem>
    <asp:ListItem Value="-2" Text="<%$ Resources:Resource, ALL_STAGES_WO_PROCESSED_ITEM %>"></asp:ListItem>
</asp:DropDownList>
<div id="divAdvMode" runat="server" style="text-align:right">
    <asp:Button ID="btnSelectDeselectAll" runat="server" CausesValidation="false" UseSubmitBehavior="false"
        Text="<%$ Resources:Resource, DESELECT_ALL_STAGES_ITEM %>" OnClick="btnSelectDeselectAll_Click" /><br /><br />
    <div style="border: 1px solid silver; height:150px; overflow:auto;text-align:left">
        <asp:CheckBoxList ID="cblStageList" runat="server"></asp:CheckBoxList>
    </div>
</div>
