<%@ Page Language="C#" MasterPageFile="~/Monitoring.master" AutoEventWireup="true" CodeBehind="AccessDenied.aspx.cs" Inherits="AccessDenied" Title="<%$ Resources:Resource, PAGE_TITLE_ACCESS_DENIED %>" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" %>
<asp:Content ID="Content1" ContentPlaceHolderID="MonitoringContent" runat="server">
    <asp:Label ID="lblText" runat="server" CssClass="NoPermissionText" Text="<%$ Resources:MSG_USER_DOESNT_HAVE_ADMIN_PERMISSION.Text %>"></asp:Label>
</asp:Content>
