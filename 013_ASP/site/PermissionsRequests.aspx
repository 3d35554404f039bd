<%@ Page Language="C#" Inherits="ASP.permissionsrequests_aspx" ClassName="permissionsrequests_aspx_stub" %>
