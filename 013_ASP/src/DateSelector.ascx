<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="DateSelector.ascx.cs" Inherits="ASP.dateselector_ascx" ClassName="dateselector_ascx_view" %>

<table border="0" cellpadding="0" cellspacing="0"><tr>
    <td align="left">
        <asp:Label ID="lblDateDescription" runat="server"></asp:Label>
    </td>
    <td align="right">
        <asp:TextBox ID="txtDate" runat="server" Width="120px"></asp:TextBox>
    </td><td align="left">
        <asp:Button ID="btnSelectDate" runat="server" Text="..." Height="23px" Width="23px" CausesValidation="false" UseSubmitBehavior="false" />
    </td>
</tr></table>
<asp:CustomValidator ID="dateValidator" runat="server" ValidationGroup="CorrectFilterData" Display="Dynamic"
    ControlToValidate="txtDate" ErrorMessage="<%$ Resources:FiltersResource, INVALID_DATE %>" OnServerValidate="CheckDate"></asp:CustomValidator>
