<%@ Page Language="C#" Inherits="ASP.sessions_aspx" ClassName="sessions_aspx_stub" %>
