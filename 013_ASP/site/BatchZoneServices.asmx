<%@ WebService Language="C#" Class="BatchZoneServices" %>
