<%@ Control Language="C#" Inherits="ASP.sessionfilter_ascx" ClassName="sessionfilter_ascx_stub" %>
