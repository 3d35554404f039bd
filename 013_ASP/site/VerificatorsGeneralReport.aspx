<%@ Page Language="C#" Inherits="ASP.verificatorsgeneralreport_aspx" ClassName="verificatorsgeneralreport_aspx_stub" %>
