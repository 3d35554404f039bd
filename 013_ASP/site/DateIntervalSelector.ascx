<%@ Control Language="C#" Inherits="ASP.dateintervalselector_ascx" ClassName="dateintervalselector_ascx_stub" %>
