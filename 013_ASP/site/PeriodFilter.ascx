<%@ Control Language="C#" Inherits="ASP.periodfilter_ascx" ClassName="periodfilter_ascx_stub" %>
