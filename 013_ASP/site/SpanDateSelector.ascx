<%@ Control Language="C#" Inherits="ASP.spandateselector_ascx" ClassName="spandateselector_ascx_stub" %>
