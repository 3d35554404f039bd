<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="PrincipalGroups.ascx.cs" Inherits="ASP.principalgroups_ascx" ClassName="principalgroups_ascx_view" %>
<asp:Repeater ID="groupsList" runat="server"><ItemTemplate><%# HttpUtility.HtmlEncode(Eval("Name")) %></ItemTemplate><SeparatorTemplate>, </SeparatorTemplate></asp:Repeater>
