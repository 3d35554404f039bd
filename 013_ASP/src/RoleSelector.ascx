<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="RoleSelector.ascx.cs" Inherits="ASP.roleselector_ascx" ClassName="roleselector_ascx_view" %>
<asp:DropDownList ID="rolesList" runat="server" Width="200px" EnableViewState="false">
    <asp:ListItem Value="-1" Text="<%$ Resources:Resource, ALL_ROLES_ITEM %>"></asp:ListItem>
</asp:DropDownList>
