<%@ Control Language="C#" Inherits="ASP.batchstagesreportui_ascx" ClassName="batchstagesreportui_ascx_stub" %>
