<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="OperatorSelector.ascx.cs" Inherits="ASP.operatorselector_ascx" ClassName="operatorselector_ascx_view" %>
<asp:DropDownList ID="usersList" runat="server" Width="200px" AppendDataBoundItems="true" EnableViewState="false"><asp:ListItem Value="-1" Text="<%$ Resources:Resource, ALL_USERS_ITEM %>"></asp:ListItem></asp:DropDownList>
