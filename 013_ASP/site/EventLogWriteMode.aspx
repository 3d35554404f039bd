<%@ Page Language="C#" Inherits="ASP.eventlogwritemode_aspx" ClassName="eventlogwritemode_aspx_stub" %>
