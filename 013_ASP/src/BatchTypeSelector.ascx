<%@ Control Language="C#" AutoEventWireup="true" Inherits="ASP.batchtypeselector_ascx" ClassName="batchtypeselector_ascx_view" CodeBehind="BatchTypeSelector.ascx.cs" EnableViewState="true"%>
<asp:DropDownList ID="batchTypesList" runat="server" Width="200px" AppendDataBoundItems="true" >
    <asp:ListItem Value="-1" Text="<%$ Resources:Resource, ALL_BATCH_TYPES_ITEM %>"></asp:ListItem>
    <asp:ListItem Value="0" Text="<%$ Resources:Resource, MSG_DEFAULT_BATCH_TYPE %>"></asp:ListItem>	
</asp:DropDownList>
