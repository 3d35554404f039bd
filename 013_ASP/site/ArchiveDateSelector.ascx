<%@ Control Language="C#" Inherits="ASP.archivedateselector_ascx" ClassName="archivedateselector_ascx_stub" %>
