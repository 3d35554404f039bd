<%@ Page Language="C#" MasterPageFile="~/Monitoring.master" AutoEventWireup="true" CodeBehind="AccessDeniedWin.aspx.cs" Inherits="AccessDeniedWin" Title="<%$ Resources:Resource, PAGE_TITLE_ACCESS_DENIED %>" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" %>
<asp:Content ID="Content1" ContentPlaceHolderID="MonitoringContent" runat="server">
    <asp:Label ID="lblText" runat="server" CssClass="NoPermissionText" meta:resourcekey="MSG_USER_DOESNT_HAVE_ADMIN_PERMISSION_AND_WIN_ACCOUNT" />
</asp:Content>
