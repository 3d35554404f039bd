<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="TableHeader.ascx.cs" Inherits="ASP.tableheader_ascx" ClassName="tableheader_ascx_view" %>

<table cellpadding="0" cellspacing="0" width="100%"><tr valign="middle">
    <td align="left">
        <asp:Label ID="lblHeader" runat="server" Text="Label" CssClass="SectionHeader"></asp:Label>    
    </td>
    <td align="right">
        <asp:Label ID="Label1" runat="server" Text="<%$ Resources:Resource, MSG_TABLE_HEADER_RECORD_COUNT %>"></asp:Label>            
        <asp:TextBox ID="txtRecordCount" runat="server" Width="40px"></asp:TextBox>
        <asp:Button ID="btnOk" runat="server" ValidationGroup="recordCount" UseSubmitBehavior="false"
            Text="<%$ Resources:Resource, MSG_TABLE_HEADER_OK_BUTTON %>" OnClick="Apply" />
        <asp:RequiredFieldValidator ID="recordCountNonEmptyValidator" runat="server" ControlToValidate="txtRecordCount"
            Display="Dynamic" ValidationGroup="recordCount"
            ErrorMessage="<%$ Resources:Resource, INVALID_RECORD_COUNT_VALUE %>"></asp:RequiredFieldValidator>
        <asp:RegularExpressionValidator ID="recordCountValidator" runat="server" ControlToValidate="txtRecordCount"
            Display="Dynamic" SetFocusOnError="true" ValidationExpression="([1-9])(\d*)" ValidationGroup="recordCount"
            ErrorMessage="<%$ Resources:Resource, INVALID_RECORD_COUNT_VALUE %>"></asp:RegularExpressionValidator>
    </td>
</tr></table>
