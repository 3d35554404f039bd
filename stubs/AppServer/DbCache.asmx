<%@ WebService Language="C#" Class="AppServer.DbCache" %>
