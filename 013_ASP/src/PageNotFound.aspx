<%@ Page Language="C#" MasterPageFile="~/Monitoring.master" AutoEventWireup="true" CodeBehind="PageNotFound.aspx.cs" Inherits="PageNotFound" Title="Untitled Page" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" %>

<asp:Content ID="Content1" ContentPlaceHolderID="MonitoringContent" runat="server">
<h3>
    <asp:Label ID="Label1" runat="server" Text="<%$ Resources:Resource, MSG_REQUESTED_PAGE_NOT_FOUND %>"></asp:Label>
</h3>
   <asp:HyperLink ID="HyperLink1" runat="server" NavigateUrl="Summary.aspx" Text="<%$ Resources:Resource, MSG_GO_TO_HOME_PAGE %>"></asp:HyperLink>
</asp:Content>
