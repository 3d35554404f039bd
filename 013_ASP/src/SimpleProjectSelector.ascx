<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="SimpleProjectSelector.ascx.cs" Inherits="ASP.simpleprojectselector_ascx" ClassName="simpleprojectselector_ascx_view" %>
<span Class="SectionHeaderNoBlock" style="font-size: 11pt;"><asp:Label ID="lblProjects" runat="server" Text="for project:" meta:resourcekey="SELECT_PROJECT_MSG"></asp:Label></span>
<asp:DropDownList ID="ProjectsList" runat="server" AutoPostBack="True" DataTextField="Name" DataValueField="Id"
    Width="300px" OnSelectedIndexChanged="ProjectsList_SelectedIndexChanged"></asp:DropDownList>
