<%@ Page Language="C#" Inherits="ASP.customreport_aspx" ClassName="customreport_aspx_stub" %>
