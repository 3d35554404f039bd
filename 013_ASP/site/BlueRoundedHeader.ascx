<%@ Control Language="C#" Inherits="ASP.blueroundedheader_ascx" ClassName="blueroundedheader_ascx_stub" %>
