<%@ WebService Language="C#" Class="AppServer.Version2" %>
