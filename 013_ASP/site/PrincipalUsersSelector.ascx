<%@ Control Language="C#" Inherits="ASP.principalusersselector_ascx" ClassName="principalusersselector_ascx_stub" %>
