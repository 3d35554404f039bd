<%@ Control Language="C#" Inherits="ASP.importsettingsselector_ascx" ClassName="importsettingsselector_ascx_stub" %>
