<%@ Page Language="C#" AutoEventWireup="true" Inherits="CalendarPage" CodeBehind="CalendarPage.aspx.cs" UICulture="auto" Theme="DefaultTheme"  %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Select date</title>
<!--#include file="Scripts/Preload.inc" -->
<!-- Link Cascade Style table and data grid --> 
<link href="2/css/datepicker.css"  type="text/css" rel="stylesheet" />
<link href="2/css/upload.css"      type="text/css" rel="stylesheet" />
</head>
<body>
    <form id="form1" runat="server">
    <center>
        <asp:Calendar ID="calendar" runat="server" Height="180px" Width="200px" 
            OnSelectionChanged="SelectionChanged" CssClass="calendar">
        </asp:Calendar>
    </center>       
    </form>
</body>
</html>
