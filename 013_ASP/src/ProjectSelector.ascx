<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="ProjectSelector.ascx.cs" Inherits="ASP.projectselector_ascx" ClassName="projectselector_ascx_view" %>
<asp:DropDownList ID="projectsList" runat="server" CssClass="projectsDDLList" AutoPostBack="true"
    ClientIDMode="Static" AppendDataBoundItems="true" EnableViewState="true"
    OnSelectedIndexChanged="projectsList_SelectedIndexChanged">
    <asp:ListItem Value="-1" Text="<%$ Resources:Resource, ALL_PROJECTS_ITEM %>">All projects</asp:ListItem>
</asp:DropDownList>
