<%@ Control Language="C#" AutoEventWireup="true" Inherits="ASP.priorityselector_ascx" ClassName="priorityselector_ascx_view" CodeBehind="PrioritySelector.ascx.cs" EnableViewState="true"%>
<asp:DropDownList ID="priorityList" runat="server" Width="200px" AppendDataBoundItems="true" >
    <asp:ListItem Value="-1" Text="<%$ Resources:Resource, ALL_PRIORITY_ITEM %>"></asp:ListItem>
    <asp:ListItem Value="0" Text="<%$ Resources:Resource, PRIORITY_VALUE_0 %>"></asp:ListItem>
    <asp:ListItem Value="1" Text="<%$ Resources:Resource, PRIORITY_VALUE_1 %>"></asp:ListItem>
    <asp:ListItem Value="2" Text="<%$ Resources:Resource, PRIORITY_VALUE_2 %>"></asp:ListItem>
    <asp:ListItem Value="3" Text="<%$ Resources:Resource, PRIORITY_VALUE_3 %>"></asp:ListItem>
    <asp:ListItem Value="4" Text="<%$ Resources:Resource, PRIORITY_VALUE_4 %>"></asp:ListItem>
</asp:DropDownList>
