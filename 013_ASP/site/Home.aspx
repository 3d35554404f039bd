<%@ Page Language="C#" Inherits="ASP.home_aspx" ClassName="home_aspx_stub" %>
