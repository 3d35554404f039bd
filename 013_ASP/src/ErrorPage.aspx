<%@ Page Language="C#" AutoEventWireup="true" CodeBehind="ErrorPage.aspx.cs" Inherits="ErrorPage" Theme="DefaultTheme" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Error</title>
</head>
<body>
    <form id="form1" runat="server">
    <div class="containerBox">
        <h2><asp:Label ID="Label1" runat="server" Text="An error occurred while processing your request." meta:resourcekey="ERROR_HEADER"></asp:Label></h2>
        <p><asp:Label ID="lblErrorMessage" runat="server"></asp:Label></p>
        <asp:Panel ID="detailsPanel" runat="server">
            <p><b><asp:Label ID="Label6" runat="server" Text="Details:" meta:resourcekey="ERROR_DETAILS"></asp:Label></b></p>
            <p><b><asp:Label ID="Label2" runat="server" Text="Description:" meta:resourcekey="ERROR_DESCRIPTION"></asp:Label></b>
               <asp:Label ID="lblDescription" runat="server"></asp:Label></p>
            <p><b><asp:Label ID="lblSourceHeader" runat="server" Text="Source:" meta:resourcekey="ERROR_SOURCE"></asp:Label></b>
               <asp:Label ID="lblSource" runat="server"></asp:Label></p>
            <p><b><asp:Label ID="lblStackHeader" runat="server" Text="Stack trace:" meta:resourcekey="ERROR_STACK"></asp:Label></b></p>
            <pre><asp:Label ID="lblStack" runat="server"></asp:Label></pre>
        </asp:Panel>
        <asp:HyperLink ID="HyperLink1" runat="server" NavigateUrl="~/Summary.aspx" Text="Back to the console" meta:resourcekey="BACK_LINK"></asp:HyperLink>
    </div>
    </form>
</body>
</html>
