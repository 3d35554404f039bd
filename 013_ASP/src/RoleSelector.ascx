<%@ Control Language="C#" AutoEventWireup="true" CodeFile="RoleSelector.ascx.cs" Inherits="RoleSelector" %>
<asp:DropDownList ID="rolesList" runat="server" Width="200px" EnableViewState="false">
    <asp:ListItem Value="-1" Text="<%$ Resources:Resource, ALL_ROLES_ITEM %>">AllRolesItem</asp:ListItem>
</asp:DropDownList>
