<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="ProjectAssociateSelector.ascx.cs" Inherits="ProjectAssociateSelector" %>
<asp:RadioButtonList ID="projectAssociateList" runat="server" RepeatDirection="Vertical">
    <asp:ListItem Value="0" Selected="True" Text="<%$ Resources:Resource, PROJECT_ASSOCIATE_TYPE_CURRENT %>" />
    <asp:ListItem Value="1" Text="<%$ Resources:Resource, PROJECT_ASSOCIATE_TYPE_NONE %>" />
    <asp:ListItem Value="2" Text="<%$ Resources:Resource, PROJECT_ASSOCIATE_TYPE_BOTH %>" />
</asp:RadioButtonList>
