<%@ Control Language="C#" AutoEventWireup="true" Inherits="ASP.principalroles_ascx" ClassName="principalroles_ascx_view" %>
<asp:Repeater ID="rolesList" runat="server"><ItemTemplate>
        <a href='<%# MakeDetailsRef(Convert.ToInt32(Eval("RoleType")), Convert.ToInt32(Eval("PrincipalType"))) %>'><%# ResourceHelper.LoadRoleName(Convert.ToInt32(Eval("RoleType")), HttpUtility.HtmlEncode(Convert.ToString(Eval("Name")))).Trim() %></a>
    </ItemTemplate><SeparatorTemplate>,</SeparatorTemplate></asp:Repeater>
