<%@ WebService Language="C#" Class="AppServer.AuthService" %>
