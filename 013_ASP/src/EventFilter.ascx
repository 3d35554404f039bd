<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="EventFilter.ascx.cs" Inherits="EventFilter" %>
<%@ Register Src="~/DateSelector.ascx" TagName="DateSelector" TagPrefix="uc" %>
<%@ Register Src="~/OperatorSelector.ascx" TagName="OperatorSelector" TagPrefix="uc" %>
<%@ Register Src="~/BatchSelector.ascx" TagName="BatchSelector" TagPrefix="uc" %>
<%@ Register Src="~/DocumentIdSelector.ascx" TagName="DocumentIdSelector" TagPrefix="uc" %>
<%@ Register Src="~/EventTypeSelector.ascx" TagName="EventTypeSelector" TagPrefix="uc" %>
<%@ Register Src="~/RoleSelector.ascx" TagName="RoleSelector" TagPrefix="uc" %>
<%@ Register Src="~/ProjectAssociateSelector.ascx" TagName="ProjectAssociateSelector" TagPrefix="uc" %>

<div class="filterHeaders">
    <asp:Label ID="Label1" runat="server" CssClass="filterParameterHeader" style="width:350px" Text="<%$ Resources:FiltersResource, EVENT_DATE %>" />
    <div class="filterParameterHeader greyBordersRightLeft" style="width: 270px;">
        <asp:Label ID="Label6" runat="server" CssClass="leftBox" Text="<%$ Resources:FiltersResource, EVENT_TYPE %>" />
    </div>
    <asp:Label ID="Label3" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, ROLE_TYPE %>" />
</div>

<div class="leftFilterColumn">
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
    <div class="filterSmallHeaders">
        <asp:Label ID="Label7" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, OPERATOR_NAME %>" />
    </div>

    <div class="filterParameterBody">
        <uc:OperatorSelector ID="operatorSelector" runat="server" />
    </div>

    <div class="filterSmallHeaders">    
        <asp:Label ID="Label2" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, BATCH_NAME %>" />
    </div>

    <div class="filterParameterBody">
        <uc:BatchSelector ID="batchSelector" runat="server" />
    </div>
    
    <div class="filterSmallHeaders">    
        <asp:Label ID="Label4" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, DOCUMENT_NAME %>" />
    </div>
    <div class="filterParameterBody">
        <uc:DocumentIdSelector ID="DocumentIdSelector" runat="server" />
    </div>
    
</div>

<div class="filterParameterBody greyBordersRightLeft" style="width: 270px;">
        <asp:CheckBox ID="chkSelectAll" runat="server" AutoPostBack="true" style="padding-left:3px" Text="<%$ Resources:FiltersResource, SELECT_ALL %>" OnCheckedChanged="SelectAllEvents" /><br /><br />
    <uc:EventTypeSelector ID="eventSelector" runat="server" />
</div>

<div class="filterParameterBody">
    <uc:RoleSelector ID="roleSelector" runat="server" />
</div>

<div class="clearingElement greyBorderTop">
    <uc:ProjectAssociateSelector ID="projectAssociateSelector" runat="server" />
</div>
