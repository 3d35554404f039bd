<%@ Page Language="C#" MasterPageFile="~/Monitoring.master" Theme="DefaultTheme" AutoEventWireup="true"
    Inherits="GroupPrincipal" UICulture="auto" MaintainScrollPositionOnPostBack="true" Title=""
    ViewStateEncryptionMode="Never" meta:resourcekey="PAGE_NAME" %>

<%@ Import Namespace="System.Web.Services" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<%@ Register TagPrefix="uc1" TagName="PrincipalSelector" Src="~/PrincipalUsersSelector.ascx" %>
<%@ Register Src="PrincipalGroupsSelector.ascx" TagName="PrincipalGroupsSelector" TagPrefix="uc1" %>
<%@ Register Src="PrincipalRolesSelector.ascx" TagName="PrincipalRolesSelector" TagPrefix="uc1" %>
<%@ Register src="RoundedHeader.ascx" tagname="RoundedHeader" tagprefix="uc2" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MonitoringContent" runat="Server">
    <ajaxToolkit:ToolkitScriptManager ID="mainScriptManager" EnablePartialRendering="true" runat="server" />
    <asp:Label ID="lblTitle" Text="Новый пользователь" CssClass="UserPrincipalHeader"
        runat="server" meta:resourcekey="NEW_GROUP_LABEL" />
    <table>
        <tr>
            <td><asp:Label ID="lblLogin" Text="Название:" runat="server" meta:resourcekey="GROUP_NAME_LABEL" /></td>
            <td>
                <asp:TextBox ID="txtUserName" MaxLength="255" runat="server" CssClass="UserPrincipalInputField" />
                <asp:RequiredFieldValidator ID="userNameValidator" ErrorMessage="User name is required."
                    ControlToValidate="txtUserName" ValidationGroup="SaveValidation" runat="server"
                    Display="Dynamic" EnableClientScript="false" />
                <asp:CustomValidator ID="uniqueNameValidator" ErrorMessage="Name must be unique" ControlToValidate="txtUserName"
                    ValidationGroup="SaveValidation" Display="Dynamic" runat="server" OnServerValidate="UniqueNameValidate"></asp:CustomValidator>                
            </td>
        </tr>
        <tr>
            <td><asp:Label ID="lblFullName" Text="Полное имя:" runat="server" meta:resourcekey="FULLNAME_LABEL" /></td>
            <td><asp:TextBox ID="txtFullName" MaxLength="255" runat="server" CssClass="UserPrincipalInputField" /></td>
        </tr>
    </table>    
    <uc1:PrincipalGroupsSelector ID="Groups" OnGroupsListChange="Groups_GroupsListChange" runat="server" /><br />
    <uc1:PrincipalRolesSelector ID="Roles" runat="server" /><br />
    <uc1:PrincipalSelector ID="Users" runat="server" /><br />
    
     <asp:Button ID="btnSave" SkinID="ButtonInRow" ValidationGroup="SaveValidation" UseSubmitBehavior="false"
        runat="server" Text="<%$Resources :Resource, USER_DETAILS_BTN_SAVE_ACCOUNT %>"
        OnClick="Save" />
     <asp:Button ID="btnCancel" SkinID="ButtonInRow" UseSubmitBehavior="false" CausesValidation="false"
        runat="server" Text="<%$ Resources:Resource, USER_DETAILS_BTN_CANCEL %>" OnClick="Cancel" />
</asp:Content>
