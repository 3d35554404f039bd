<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="SeniorVerificatorSelector.ascx.cs" Inherits="ASP.seniorverificatorselector_ascx" ClassName="seniorverificatorselector_ascx_view" %>
<asp:DropDownList ID="usersList" runat="server" Width="200px"></asp:DropDownList>
