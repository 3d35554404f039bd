<%@ Control Language="C#" Inherits="ASP.simpleprincipalusersselector_ascx" ClassName="simpleprincipalusersselector_ascx_stub" %>
