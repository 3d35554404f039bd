<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="ErrorsFilter.ascx.cs" Inherits="ErrorsFilter" %>
<%@ Register Src="DateSelector.ascx" TagName="DateSelector" TagPrefix="uc1" %>
<%@ Register Src="RoleSelector.ascx" TagName="RoleSelector" TagPrefix="uc2" %>
<%@ Register Src="ProjectAssociateSelector.ascx" TagName="ProjectAssociateSelector" TagPrefix="uc3" %>

<div class="filterHeaders">
    <asp:Label ID="Label1" runat="server" CssClass="filterParameterHeader greyBorderRight" Text="<%$ Resources:FiltersResource, EVENT_DATE %>" />
</div>

<div class="leftFilterColumn greyBorderRight">
    <div class="filterParameterBody">
        <table cellpadding="0" cellspacing="0"><tr>
            <td align="right">
                <uc1:DateSelector ID="dateFrom" runat="server" DateDescription="<%$ Resources:FiltersResource, DATE_FROM %>" />
            </td></tr>
            <tr><td align="right">
                <uc1:DateSelector ID="dateTo" runat="server" DefaultTime="23:59:59" DateDescription="<%$ Resources:FiltersResource, DATE_TO %>" />
            </td></tr>
        </table>
    </div>
    <div class="filterSmallHeaders">
        <asp:Label ID="Label2" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, ROLE_TYPE %>" />
    </div>
    <div class="filterParameterBody">
        <uc2:RoleSelector ID="roleSelector" runat="server" />
    </div>
    <div class="filterSmallHeaders">
        <asp:Label ID="Label3" runat="server" CssClass="filterParameterHeader" Text="<%$ Resources:FiltersResource, ERROR_TEXT %>" />
    </div>
    <div class="filterParameterBody">
        <asp:TextBox ID="txtErrorDescription" runat="server" CssClass="filterTextBox" />
        <asp:Label ID="lblMaskDescription" runat="server" Text="<%$ Resources:FiltersResource, MASK_DESCRIPTION %>" />
    </div>
</div>
<uc3:ProjectAssociateSelector ID="projectAssociateSelector" runat="server" />    
