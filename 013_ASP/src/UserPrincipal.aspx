<%@ Page Language="C#" MasterPageFile="~/Monitoring.master" AutoEventWireup="true" CodeBehind="UserPrincipal.aspx.cs"
    Inherits="UserPrincipal" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never"
    MaintainScrollPositionOnPostBack="true" meta:resourcekey="PAGE_NAME" %>

<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<%@ Register Src="PrincipalGroupsSelector.ascx" TagName="PrincipalGroupsSelector" TagPrefix="uc1" %>
<%@ Register Src="PrincipalRolesSelector.ascx" TagName="PrincipalRolesSelector" TagPrefix="uc2" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MonitoringContent" runat="server">
    <ajaxToolkit:ToolkitScriptManager ID="mainScriptManager" runat="server" EnablePartialRendering="true" />
    <asp:Label ID="lblTitle" runat="server" Text="Новый пользователь" CssClass="UserPrincipalHeader" meta:resourcekey="NEW_USER_LABEL"></asp:Label> 
    <table>
        <tr>
            <td><asp:Label ID="lblLogin" runat="server" Text="Логин:" meta:resourcekey="USER_LOGIN_LABEL"></asp:Label> 
                </td>
            <td>
                <asp:TextBox ID="txtUserName" runat="server" MaxLength="255" CssClass="UserPrincipalInputField"></asp:TextBox>
                <asp:RequiredFieldValidator ID="userNameValidator" runat="server" ErrorMessage="User name is required."
                    ControlToValidate="txtUserName" ValidationGroup="SaveValidation" Display="Dynamic" EnableClientScript="false"></asp:RequiredFieldValidator>
                <asp:CustomValidator ID="uniqueNameValidator" runat="server" ErrorMessage="Name must be unique"
                    ControlToValidate="txtUserName" ValidationGroup="SaveValidation" Display="Dynamic" OnServerValidate="UniqueNameValidate"></asp:CustomValidator>                
            </td>
        </tr>
        <tr>
            <td><asp:Label ID="lblFullName" runat="server" Text="Полное имя:" meta:resourcekey="FULLNAME_LABEL"></asp:Label></td>
            <td><asp:TextBox ID="txtFullName" runat="server" MaxLength="255" CssClass="UserPrincipalInputField"></asp:TextBox></td>
        </tr>
        <tr>
            <td><asp:Label ID="lblEmail" runat="server" Text="E-mail:" meta:resourcekey="EMAIL_LABEL"></asp:Label></td>
            <td>
                <asp:TextBox ID="txtEmail" runat="server" CssClass="UserPrincipalInputField" MaxLength="255"></asp:TextBox>
                <asp:RequiredFieldValidator ID="emailValidator" runat="server" ErrorMessage="Email is required."
                    ControlToValidate="txtEmail" ValidationGroup="SaveValidation" Display="Dynamic" EnableClientScript="false"></asp:RequiredFieldValidator>
                <asp:CustomValidator ID="correctEmailValidator" runat="server" ErrorMessage="Please enter correct e-mail address."
                    ControlToValidate="txtEmail" ValidationGroup="SaveValidation" Display="Dynamic" OnServerValidate="СorrectEmailValidate"></asp:CustomValidator>                
            </td>
        </tr>
        <tr><td colspan="2">
            <asp:Button ID="btnResetPassword" runat="server" Visible="false" Text="reset password"
                OnClick="btnResetPassword_Click" meta:resourcekey="RESET_PASSWORD_BTN" /> 
            &nbsp;
            <asp:Label ID="lblAlsoPasswordReset" runat="server" Text="" Visible="false" ForeColor="Silver" meta:resourcekey="USER_ALSO_RESET_PASSWORD"></asp:Label>
        </td></tr>
    </table>    
    <uc1:PrincipalGroupsSelector ID="Groups" runat="server" OnGroupsListChange="Groups_GroupsListChange" /><br />
    <uc2:PrincipalRolesSelector ID="Roles" runat="server" /><br />
    
     <asp:Button ID="btnSave" runat="server" SkinID="ButtonInRow" UseSubmitBehavior="false" ValidationGroup="SaveValidation"
         Text="<%$ Resources:Resource, USER_DETAILS_BTN_SAVE_ACCOUNT %>" OnClick="Save" />
     <asp:Button ID="btnCancel" runat="server" SkinID="ButtonInRow" UseSubmitBehavior="false" CausesValidation="false"
         Text="<%$ Resources:Resource, USER_DETAILS_BTN_CANCEL %>" OnClick="Cancel" />
</asp:Content>
