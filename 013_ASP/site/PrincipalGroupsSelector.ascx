<%@ Control Language="C#" Inherits="ASP.principalgroupsselector_ascx" ClassName="principalgroupsselector_ascx_stub" %>
