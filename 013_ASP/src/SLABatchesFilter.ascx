<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="SLABatchesFilter.ascx.cs" Inherits="SLABatchsFilter" %>
<%@ Register Src="~/BatchTypeSelector.ascx" TagName="BatchTypeSelector" TagPrefix="uc" %>
<%@ Register Src="~/StageSelector.ascx" TagName="StageSelector" TagPrefix="uc" %>

<div class="filterHeaders">
    <asp:Label ID="Label1" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, BATCH_NAME %>"></asp:Label>
    <asp:Label ID="Label2" runat="server" CssClass="filterParameterHeader greyBordersRightLeft" Text="<%$ Resources:FiltersResource, BATCH_TYPE %>"></asp:Label>
    <asp:Label ID="Label3" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, PROCESSING_STAGE %>"></asp:Label>
</div>

<div class="containerBox">
    <div class="filterParameterBody">
        <asp:TextBox ID="txtBatchName" runat="server" class="filterTextBox"></asp:TextBox>
        <asp:Label ID="lblMaskDescription" runat="server" Text="<%$ Resources:FiltersResource, MASK_DESCRIPTION %>"></asp:Label>
    </div>
    <div class="filterParameterBody greyBordersRightLeft">
        <uc:BatchTypeSelector ID="batchTypeSelector" runat="server" />
    </div>
    <div class="filterParameterBody">
        <uc:StageSelector ID="stageSelector" runat="server" />
    </div>
</div>
