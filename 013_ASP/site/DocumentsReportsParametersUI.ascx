<%@ Control Language="C#" Inherits="ASP.documentsreportsparametersui_ascx" ClassName="documentsreportsparametersui_ascx_stub" %>
