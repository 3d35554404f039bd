<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="ClientIdentifierSelector.ascx.cs" Inherits="ClientIdentifierSelector" %>
<table cellpadding="0" cellspacing="0">
    <tr>
        <td colspan="2"><asp:Literal ID="litCriterion" runat="server" Text="<%$ Resources:Resource, MSG_LBL_SELECT_CLIENTIDENTIFICATIONCRITERION %>" /></td></tr>
    <tr>
        <td><asp:RadioButton ID="rbtnSourseImage" runat="server" Visible="false" GroupName="grpIdentifier" AutoPostBack="true" Text="<%$ Resources:Resource, MSG_LBL_SOURCEIMAGE %>" OnCheckedChanged="GroupRBtns_CheckedChanged" /></td>
        <td><asp:DropDownList ID="ddlSourseImage" runat="server" Width="200px" Visible="false" /></td>
    </tr>
    <tr>
        <td><asp:RadioButton ID="rbtnBatchType" runat="server" Checked="true" GroupName="grpIdentifier" AutoPostBack="true" Text="<%$ Resources:Resource, MSG_LBL_BATCHTYPE %>" OnCheckedChanged="GroupRBtns_CheckedChanged" /></td>
        <td><asp:DropDownList ID="ddlBatchType" runat="server" Enabled="false" Width="200px" /></td>
    </tr>
    <tr>
           <td><asp:RadioButton ID="rbtnRegParam" runat="server" GroupName="grpIdentifier" AutoPostBack="true" Text="<%$ Resources:Resource, MSG_LBL_REGPARAMETER %>" OnCheckedChanged="GroupRBtns_CheckedChanged" /></td>
           <td><asp:DropDownList ID="ddlRegParameter" runat="server" Enabled="false" AutoPostBack="true" Width="200px" OnSelectedIndexChanged="ddlRegParameter_SelectedIndexChanged" /></td>
    </tr>
    <tr>
           <td>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<asp:Literal ID="litValue" runat="server" Text="<%$ Resources:Resource, MSG_LBL_VALUE %>" /></td>
           <td><asp:DropDownList ID="ddlRegParameterValue" runat="server" Enabled="false" Width="200px" /></td>
    </tr>
    <tr>
        <td colspan="2">
                <asp:CheckBox ID="chkBatchTypeDetails" runat="server" Text="<%$ Resources:Resource, MSG_CHK_BATCHTYPEDETAILS %>" />
                <asp:CheckBox ID="chkDocumentTypeDetails" runat="server" Visible="false" Text="<%$ Resources:Resource, MSG_CHK_DOCTYPEDETAILS %>" />
        </td>
    </tr>
</table>
