<%@ Control Language="C#" Inherits="ASP.principalimport_ascx" ClassName="principalimport_ascx_stub" %>
