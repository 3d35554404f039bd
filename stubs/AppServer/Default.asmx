<%@ WebService Language="C#" Class="AppServer.Default" %>
