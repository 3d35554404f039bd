<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="TaskFilter.ascx.cs" Inherits="TaskFilter" %>
<%@ Register Src="~/OperatorSelector.ascx" TagName="OperatorSelector" TagPrefix="uc" %>
<%@ Register Src="~/StageSelector.ascx" TagName="StageSelector" TagPrefix="uc" %>
<%@ Register Src="~/TaskStateSelector.ascx" TagName="TaskStateSelector" TagPrefix="uc" %>
<%@ Register Src="~/PrioritySelector.ascx" TagName="PrioritySelector" TagPrefix="uc" %>
<%@ Register Src="~/BatchSelector.ascx" TagName="BatchSelector" TagPrefix="uc" %>

<div class="filterHeaders">
    <asp:Label ID="Label1" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, OPERATOR_NAME %>"></asp:Label>
    <asp:Label ID="Label2" runat="server" CssClass="filterParameterHeader greyBordersRightLeft" style="width:280px" Text="<%$ Resources:FiltersResource, PROCESSING_STAGES %>"></asp:Label>
    <asp:Label ID="Label4" runat="server" CssClass="filterParameterHeader greyBorderRight" Text="<%$ Resources:FiltersResource, TASK_STATE %>"></asp:Label>
    <asp:Label ID="Label3" runat="server" CssClass="filterParameterHeader" style="width:257px" Text="<%$ Resources:FiltersResource, PRIORITY %>"></asp:Label>
</div>

<div class="filterParameterBody">
    <uc:OperatorSelector ID="operatorSelector" runat="server" />
</div>
<div class="filterParameterBody greyBordersRightLeft" style="width:280px">
    <uc:StageSelector ID="stageSelector" runat="server" IsSimpleMode="false" />
</div>
<div class="filterParameterBody greyBorderRight">
    <uc:TaskStateSelector ID="stateSelector" runat="server" />
</div>
<div class="filterParameterBody">
    <uc:PrioritySelector ID="prioritySelector" runat="server" />
</div>

<div class="filterHeaders" style="min-width: 1080px;">
    <asp:Label ID="Label5" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, BATCH_NAME %>"></asp:Label>
</div>
<div class="filterParameterBody">
    <uc:BatchSelector ID="batchSelector" runat="server" />
</div>
