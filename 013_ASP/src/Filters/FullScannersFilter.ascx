<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="FullScannersFilter.aspx.cs" Inherits="FullScannersFilter" %>
<%@ Register Src="~/DateSelector.ascx" TagName="DateSelector" TagPrefix="uc" %>
<%@ Register Src="~/OperatorSelector.ascx" TagName="OperatorSelector" TagPrefix="uc" %>
<%@ Register Src="~/BatchTypeSelector.ascx" TagName="BatchTypeSelector" TagPrefix="uc" %>

<div class="filterHeaders">
    <asp:Label ID="Label1" runat="server" CssClass="filterParameterHeader greyBorderRight" Text="<%$ Resources:FiltersResource, PERIOD_HEADER %>"></asp:Label>
    <asp:Label ID="Label2" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, OPERATOR_NAME %>"></asp:Label>
    <asp:Label ID="Label3" runat="server" CssClass="filterParameterHeader greyBorderRight" Text="<%$ Resources:FiltersResource, BATCH_TYPE %>"></asp:Label>
</div>

<div class="filterParameterBody greyBorderRight">
    <table cellpadding="0" cellspacing="0"><tr>
        <td align="right">
            <uc:DateSelector ID="dateFrom" runat="server" DateDescription="<%$ Resources:FiltersResource, DATE_FROM %>" />
        </td></tr>
        <tr><td align="right">
            <uc:DateSelector ID="dateTo" runat="server" DefaultTime="23:59:59" DateDescription="<%$ Resources:FiltersResource, DATE_TO %>" />
        </td></tr>
    </table>
</div>

<div class="filterParameterBody">
    <uc:OperatorSelector ID="operatorSelector" runat="server" />
</div>

<div class="filterParameterBody greyBorderRight longColumn">
    <uc:BatchTypeSelector ID="batchTypeSelector" runat="server" />
</div>
