<%@ Control Language="C#" AutoEventWireup="true" CodeFile="PrincipalGroups.ascx.cs" Inherits="PrincipalGroups" %>
<asp:Repeater ID="groupsList" runat="server"><ItemTemplate><%# HttpUtility.HtmlEncode(Eval("Name")) %></ItemTemplate><SeparatorTemplate>, </SeparatorTemplate></asp:Repeater>
