<%@ Control Language="C#" Inherits="ASP.customparameter_ascx" ClassName="customparameter_ascx_stub" %>
