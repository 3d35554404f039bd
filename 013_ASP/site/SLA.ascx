<%@ Control Language="C#" Inherits="ASP.sla_ascx" ClassName="sla_ascx_stub" %>
