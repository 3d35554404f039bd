<%@ Page Language="C#" Inherits="ASP.fullerrorlog_aspx" ClassName="fullerrorlog_aspx_stub" %>
