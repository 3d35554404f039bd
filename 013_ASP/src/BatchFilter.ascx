<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="BatchFilter.ascx.cs" Inherits="BatchFilter" %>
<%@ Register Src="DateSelector.ascx" TagName="DateSelector" TagPrefix="uc" %>
<%@ Register Src="BatchTypeSelector.ascx" TagName="BatchTypeSelector" TagPrefix="uc" %>
<%@ Register Src="PrioritySelector.ascx" TagName="PrioritySelector" TagPrefix="uc" %>
<%@ Register Src="StageSelector.ascx" TagName="StageSelector" TagPrefix="uc" %>
<%@ Register Src="FOOperatorSelector.ascx" TagName="FOOperatorSelector" TagPrefix="uc" %>

<div class="filterHeaders">
    <asp:Label ID="Label1" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, BATCH_CREATION_DATE %>"></asp:Label>
    <asp:Label ID="Label4" runat="server" CssClass="filterParameterHeader greyBordersRightLeft" Text="<%$ Resources:FiltersResource, BATCH_NAME %>"></asp:Label>
    <asp:Label ID="Label2" runat="server" CssClass="filterParameterHeader greyBorderRight" Text="<%$ Resources:FiltersResource, BATCH_TYPE %>"></asp:Label>
    <asp:Label ID="Label6" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, PRIORITY %>"></asp:Label>
</div>

<div class="containerBox">
    <div class="filterParameterBody">
        <table cellpadding="0" cellspacing="0"><tr>
            <td align="right">
                <uc:DateSelector ID="dateFrom" runat="server" DateDescription="<%$ Resources:FiltersResource, DATE_FROM %>" />
            </td></tr>
            <tr><td align="right">
                <uc:DateSelector ID="dateTo" runat="server" DefaultTime="23:59:59" DateDescription="<%$ Resources:FiltersResource, DATE_TO %>" />
            </td></tr>
        </table>
    </div>                   

    <div class="filterParameterBody greyBordersRightLeft">
        <asp:TextBox ID="txtBatchName" runat="server" class="filterTextBox"></asp:TextBox>
        <asp:Label ID="lblMaskDescription" runat="server" Text="<%$ Resources:FiltersResource, MASK_DESCRIPTION %>"></asp:Label>
    </div>        

    <div class="filterParameterBody greyBorderRight longColumn">
        <uc:BatchTypeSelector ID="batchTypeSelector" runat="server" />
    </div>
 
    <div class="filterParameterBody">
        <uc:PrioritySelector ID="prioritySelector" runat="server" />
    </div>
</div>

<div class="filterHeaders">
    <asp:Label ID="Label3" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, PROCESSING_STAGE %>"></asp:Label>
    <asp:Label ID="Label5" runat="server" CssClass="filterParameterHeader" style="width:500px" Text="<%$ Resources:FiltersResource, FRONTOFFICE_OPERATOR %>"></asp:Label>
</div>

<div class="filterParameterBody">
    <uc:StageSelector ID="stageSelector" runat="server" />
</div>

<div class="filterParameterBody">
    <uc:FOOperatorSelector ID="operatorSelector" runat="server" />
</div>
