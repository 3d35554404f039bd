<%@ Page Language="C#" Inherits="ASP.summary_aspx" ClassName="summary_aspx_stub" %>
