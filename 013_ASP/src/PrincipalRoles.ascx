<%@ Control Language="C#" AutoEventWireup="true" Inherits="PrincipalRoles" %>
<asp:Repeater ID="rolesList" runat="server"><ItemTemplate>
        <a href='<%# MakeDetailsRef(Convert.ToInt32(Eval("RoleType")), Convert.ToInt32(Eval("PrincipalType"))) %>'><%# ResourceHelper.LoadRoleName(Convert.ToInt32(Eval("RoleType")), HttpUtility.HtmlEncode(Convert.ToString(Eval("Name")))).Trim() %></a>
    </ItemTemplate><SeparatorTemplate>,</SeparatorTemplate></asp:Repeater>
