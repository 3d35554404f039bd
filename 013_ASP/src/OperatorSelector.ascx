<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="OperatorSelector.ascx.cs" Inherits="OperatorSelector" %>
<asp:DropDownList ID="usersList" runat="server" Width="200px" AppendDataBoundItems="true" EnableViewState="false"><asp:ListItem Value="-1" Text="<%$ Resources:Resource, ALL_USERS_ITEM %>">AllUsersItem</asp:ListItem></asp:DropDownList>
