<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="FOOperatorSelector.ascx.cs" Inherits="FOOperatorSelector" %>
<asp:DropDownList ID="operatorsList" runat="server" Width="200px"><asp:ListItem Value="-1" Text="<%$ Resources:Resource, NO_FOOPERATORS_SELECTED %>"></asp:ListItem></asp:DropDownList>
