<%@ Control Language="C#" Inherits="ASP.verifcorrectfilter_ascx" ClassName="verifcorrectfilter_ascx_stub" %>
