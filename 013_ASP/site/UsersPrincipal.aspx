<%@ Page Language="C#" Inherits="ASP.usersprincipal_aspx" ClassName="usersprincipal_aspx_stub" %>
