<%@ Control Language="C#" Inherits="ASP.exceptionsreportparametersui_ascx" ClassName="exceptionsreportparametersui_ascx_stub" %>
