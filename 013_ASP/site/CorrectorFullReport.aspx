<%@ Page Language="C#" Inherits="ASP.correctorfullreport_aspx" ClassName="correctorfullreport_aspx_stub" %>
