<%@ Page Language="C#" Inherits="ASP.batchdocuments_aspx" ClassName="batchdocuments_aspx_stub" %>
