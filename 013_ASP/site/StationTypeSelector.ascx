<%@ Control Language="C#" Inherits="ASP.stationtypeselector_ascx" ClassName="stationtypeselector_ascx_stub" %>
