<%@ Page Language="C#" Inherits="ASP.clientdocumentsreport_aspx" ClassName="clientdocumentsreport_aspx_stub" %>
