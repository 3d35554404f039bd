<%@ Control Language="C#" Inherits="ASP.eventtypeselector_ascx" ClassName="eventtypeselector_ascx_stub" %>
