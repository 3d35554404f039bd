<%@ Control Language="C#" Inherits="ASP.roundedheader_ascx" ClassName="roundedheader_ascx_stub" %>
