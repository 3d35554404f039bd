<%@ Control Language="C#" Inherits="ASP.batchselector_ascx" ClassName="batchselector_ascx_stub" %>
