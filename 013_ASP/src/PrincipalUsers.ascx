<%@ Control Language="C#" AutoEventWireup="true" Inherits="PrincipalUsers" %>
<asp:Repeater ID="usersList" runat="server"><ItemTemplate><%# HttpUtility.HtmlEncode(Convert.ToString(Eval("Name"))) %></ItemTemplate><SeparatorTemplate>, </SeparatorTemplate></asp:Repeater>
