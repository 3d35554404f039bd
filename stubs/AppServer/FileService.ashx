<%@ WebHandler Language="C#" Class="AppServer.FileService" %>
