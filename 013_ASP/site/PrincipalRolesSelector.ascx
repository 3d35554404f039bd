<%@ Control Language="C#" Inherits="ASP.principalrolesselector_ascx" ClassName="principalrolesselector_ascx_stub" %>
