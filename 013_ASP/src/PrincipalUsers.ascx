<%@ Control Language="C#" AutoEventWireup="true" Inherits="PrincipalUsers" %>
<asp:Repeater ID="usersList" runat="server"><ItemTemplate><%#: Eval("Name") %></ItemTemplate><SeparatorTemplate>, </SeparatorTemplate></asp:Repeater>
