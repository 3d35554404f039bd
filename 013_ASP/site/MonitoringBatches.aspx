<%@ Page Language="C#" Inherits="ASP.monitoringbatches_aspx" ClassName="monitoringbatches_aspx_stub" %>
