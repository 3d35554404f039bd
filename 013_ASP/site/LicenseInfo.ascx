<%@ Control Language="C#" Inherits="ASP.licenseinfo_ascx" ClassName="licenseinfo_ascx_stub" %>
