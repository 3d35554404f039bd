<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="DocumentIdSelector.ascx.cs" Inherits="DocumentIdSelector" %>
Id:<asp:TextBox ID="txtDocId" runat="server"></asp:TextBox>
<asp:CustomValidator ID="docIdValidator" runat="server" ControlToValidate="txtDocId" Display="Dynamic"
    ValidationGroup="CorrectFilterData" ErrorMessage="<%$ Resources:FiltersResource, INVALID_DOCUMENTID %>"
    OnServerValidate="docIdValidator_ServerValidate"></asp:CustomValidator>
