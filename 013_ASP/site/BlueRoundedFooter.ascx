<%@ Control Language="C#" Inherits="ASP.blueroundedfooter_ascx" ClassName="blueroundedfooter_ascx_stub" %>
