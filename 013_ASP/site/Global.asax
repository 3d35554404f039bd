<%@ Application Language="C#" Inherits="ASP.global_asax" ClassName="global_asax_stub" %>
