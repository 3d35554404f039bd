<%@ Page Language="C#" MasterPageFile="~/Monitoring.master" AutoEventWireup="true" CodeBehind="Notifications.aspx.cs" Inherits="Notifications" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" meta:resourcekey="PAGE_NAME" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<%@ Register Src="~/SimplePrincipalUsersSelector.ascx" TagName="UsersSelector" TagPrefix="uc" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MonitoringContent" runat="server">
    <ajaxToolkit:ToolkitScriptManager ID="mainScriptManager" runat="server" EnablePartialRendering="true" />
    <div class="PageHeader"><asp:Label ID="lblHeader" runat="server" Text="Notifications" meta:resourcekey="HEADER"></asp:Label></div>
    <table class="settingsPanel" width="100%">
        <tr><td>
            <asp:CheckBox ID="chkBoxErrors" runat="server" AutoPostBack="true" OnCheckedChanged="chkBoxErrors_CheckedChanged" Text="Send error alerts" meta:resourcekey="CHKBOXERRORS" />
            <asp:Panel ID="pnlErrorsNotification" runat="server" CssClass="filterPanel">
                <uc:UsersSelector ID="ErrorsNotifUsersList" runat="server" />
                <asp:CustomValidator ID="ErrorsNotifUsersListValidator" runat="server" Display="Dynamic" OnServerValidate="ErrorsNotifUsersList_ServerValidate" ErrorMessage="Choose at least one user" meta:resourcekey="USERS_VALIDATOR"></asp:CustomValidator>
            </asp:Panel>
        </td></tr>
        <tr><td>
            <asp:CheckBox ID="chkBoxNewPermRequest" runat="server" AutoPostBack="true" OnCheckedChanged="chkBoxNewPermRequest_CheckedChanged" Text="Send new permission requests" meta:resourcekey="CHKBOXNEWPERMREQUEST" />
            <asp:Panel ID="pnlNewPermRequestNotification" runat="server" CssClass="filterPanel">
                <uc:UsersSelector ID="NewPermRequestNotifUsersList" runat="server" />
                <asp:CustomValidator ID="NewPermRequestNotifUsersListValidator" runat="server" Display="Dynamic" OnServerValidate="NewPermRequestNotifUsersListValidator_ServerValidate" ErrorMessage="Choose at least one user" meta:resourcekey="USERS_VALIDATOR"></asp:CustomValidator>
                <table>
                    <tr><td><asp:Label ID="lblNewPermRequestSubject" runat="server" Text="Subject:" meta:resourcekey="SUBJECT_LABEL"></asp:Label></td>
                        <td><asp:TextBox ID="txtNewPermRequestNotificationSubject" runat="server" Width="400px"></asp:TextBox></td></tr>
                    <tr><td><asp:Label ID="lblNewPermRequestBody" runat="server" Text="Message:" meta:resourcekey="BODY_LABEL"></asp:Label></td>
                        <td><asp:Literal ID="litNewPermRequestNotificationBody" runat="server"></asp:Literal><asp:HiddenField ID="hiddNewPermRequestNotificationBody" runat="server" /></td></tr>
                    <tr><td><asp:Label ID="lblNewPermRequestAdditional" runat="server" Text="Additional text:" meta:resourcekey="ADDITIONAL_LABEL"></asp:Label></td>
                        <td><asp:TextBox ID="txtNewPermRequestNotificationBody" runat="server" TextMode="MultiLine" Rows="3" Width="400px"></asp:TextBox></td></tr>
                </table>
            </asp:Panel>
        </td></tr>
        <tr><td>
            <asp:CheckBox ID="chkBoxLicenseNotification" runat="server" AutoPostBack="true" OnCheckedChanged="chkBoxLicenseNotification_CheckedChanged" Text="Warn when the licence has less pages left than (%)" meta:resourcekey="CHKBOXLICENSENOTIFICATION" />
            <asp:TextBox ID="txtPagesPercent" runat="server" Width="50px"></asp:TextBox>
            <asp:CustomValidator ID="txtPagesPercentValidator" runat="server" ControlToValidate="txtPagesPercent" ValidateEmptyText="true" Display="Dynamic" OnServerValidate="pagePercentValidator_ServerValidate" ErrorMessage="Enter a number" meta:resourcekey="TXTPAGESPERCENT_VALIDATOR"></asp:CustomValidator>
            <asp:Panel ID="pnlLicensePercentNotification" runat="server" CssClass="filterPanel">
                <uc:UsersSelector ID="LicensePercentNotifUsersList" runat="server" />
                <asp:CustomValidator ID="LicensePercentNotifUsersListValidator" runat="server" Display="Dynamic" OnServerValidate="LicensePercentNotifUsersListValidator_ServerValidate" ErrorMessage="Choose at least one user" meta:resourcekey="USERS_VALIDATOR"></asp:CustomValidator>
                <table>
                    <tr><td><asp:Label ID="lblLicensePercentSubject" runat="server" Text="Subject:" meta:resourcekey="SUBJECT_LABEL"></asp:Label></td>
                        <td><asp:TextBox ID="txtLicensePercentNotificationSubject" runat="server" Width="400px"></asp:TextBox></td></tr>
                    <tr><td><asp:Label ID="lblLicensePercentBody" runat="server" Text="Message:" meta:resourcekey="BODY_LABEL"></asp:Label></td>
                        <td><asp:Literal ID="litLicensePercentNotificationBody" runat="server"></asp:Literal><asp:HiddenField ID="hiddLicensePercentNotificationBody" runat="server" /></td></tr>
                    <tr><td><asp:Label ID="lblLicensePercentAdditional" runat="server" Text="Additional text:" meta:resourcekey="ADDITIONAL_LABEL"></asp:Label></td>
                        <td><asp:TextBox ID="txtLicensePercentNotificationBody" runat="server" TextMode="MultiLine" Rows="3" Width="400px"></asp:TextBox></td></tr>
                </table>
            </asp:Panel>
        </td></tr>
        <tr><td>
            <asp:CheckBox ID="chkBoxLicenseDaysNotification" runat="server" AutoPostBack="true" OnCheckedChanged="chkBoxLicenseDaysNotification_CheckedChanged" Text="Warn when the licence expires in less days than" meta:resourcekey="CHKBOXLICENSEDAYSNOTIFICATION" />
            <asp:TextBox ID="txtDaysCount" runat="server" Width="50px"></asp:TextBox>
            <asp:CustomValidator ID="txtDaysCountValidator" runat="server" ControlToValidate="txtDaysCount" ValidateEmptyText="true" Display="Dynamic" OnServerValidate="txtDaysCountValidator_ServerValidate" ErrorMessage="Enter a number" meta:resourcekey="TXTDAYSCOUNT_VALIDATOR"></asp:CustomValidator>
            <asp:Panel ID="pnlLicenseDaysNotification" runat="server" CssClass="filterPanel">
                <uc:UsersSelector ID="LicenseDaysNotifUsersList" runat="server" />
                <asp:CustomValidator ID="LicenseDaysNotifUsersListValidator" runat="server" Display="Dynamic" OnServerValidate="LicenseDaysNotifUsersListValidator_ServerValidate" ErrorMessage="Choose at least one user" meta:resourcekey="USERS_VALIDATOR"></asp:CustomValidator>
                <table>
                    <tr><td><asp:Label ID="lblLicenseDaysSubject" runat="server" Text="Subject:" meta:resourcekey="SUBJECT_LABEL"></asp:Label></td>
                        <td><asp:TextBox ID="txtLicenseDaysNotificationSubject" runat="server" Width="400px"></asp:TextBox></td></tr>
                    <tr><td><asp:Label ID="lblLicenseDaysBody" runat="server" Text="Message:" meta:resourcekey="BODY_LABEL"></asp:Label></td>
                        <td><asp:Literal ID="litLicenseDaysNotificationBody" runat="server"></asp:Literal><asp:HiddenField ID="hiddLicenseDaysNotificationBody" runat="server" /></td></tr>
                    <tr><td><asp:Label ID="lblLicenseDaysAdditional" runat="server" Text="Additional text:" meta:resourcekey="ADDITIONAL_LABEL"></asp:Label></td>
                        <td><asp:TextBox ID="txtLicenseDaysNotificationBody" runat="server" TextMode="MultiLine" Rows="3" Width="400px"></asp:TextBox></td></tr>
                </table>
            </asp:Panel>
        </td></tr>
        <tr><td>
            <asp:Button ID="btnStore" runat="server" Text="Save" OnClick="btnStore_Click" SkinID="LeftButton" meta:resourcekey="STORE_BUTTON" />
            <asp:Button ID="btnCancel" runat="server" Text="Cancel" OnClick="btnCancel_Click" CausesValidation="false" SkinID="RightButton" meta:resourcekey="CANCEL_BUTTON" />
        </td></tr>
    </table>
    <br />
    <div class="PageHeader"><asp:Label ID="lblMailSettings" runat="server" Text="Mail server (SMTP)" meta:resourcekey="MAIL_SETTINGS_HEADER"></asp:Label></div>
    <table class="settingsPanel">
        <tr><td><asp:Label ID="lblSmtpServer" runat="server" Text="Server:" meta:resourcekey="SMTP_SERVER_LABEL"></asp:Label></td>
            <td><asp:TextBox ID="txtSmtpServer" runat="server" Width="250px"></asp:TextBox></td></tr>
        <tr><td><asp:Label ID="lblSmtpPort" runat="server" Text="Port:" meta:resourcekey="SMTP_PORT_LABEL"></asp:Label></td>
            <td><asp:TextBox ID="txtSMTPPort" runat="server" Width="60px"></asp:TextBox></td></tr>
        <tr><td></td><td><asp:CheckBox ID="chkSMTPUseSSL" runat="server" Text="Use SSL" meta:resourcekey="SMTP_SSL_CHECKBOX" /></td></tr>
        <tr><td><asp:Label ID="lblSmtpLogin" runat="server" Text="Login:" meta:resourcekey="SMTP_LOGIN_LABEL"></asp:Label></td>
            <td><asp:TextBox ID="txtSMTPLogin" runat="server" Width="250px"></asp:TextBox></td></tr>
        <tr><td><asp:Label ID="lblSmtpPassword" runat="server" Text="Password:" meta:resourcekey="SMTP_PASSWORD_LABEL"></asp:Label></td>
            <td><asp:TextBox ID="txtSMTPPassword" runat="server" TextMode="Password" Width="250px"></asp:TextBox></td></tr>
        <tr><td><asp:Label ID="lblSmtpPasswordRepeat" runat="server" Text="Repeat password:" meta:resourcekey="SMTP_PASSWORD_REPEAT_LABEL"></asp:Label></td>
            <td><asp:TextBox ID="txtSMTPPasswordRepeat" runat="server" TextMode="Password" Width="250px"></asp:TextBox>
                <asp:CustomValidator ID="cvPassword" runat="server" Display="Dynamic" ErrorMessage="The passwords differ" ValidationGroup="MailSettings" meta:resourcekey="PASSWORD_VALIDATOR"></asp:CustomValidator>
                <asp:CompareValidator ID="cmpPassword" runat="server" ControlToValidate="txtSMTPPasswordRepeat" ControlToCompare="txtSMTPPassword" Display="Dynamic" ErrorMessage="The passwords differ" ValidationGroup="MailSettings" meta:resourcekey="PASSWORD_VALIDATOR"></asp:CompareValidator></td></tr>
        <tr><td colspan="2">
            <asp:Button ID="btnStoreMailSettings" runat="server" Text="Save" OnClick="btnStoreMailSettings_Click" ValidationGroup="MailSettings" SkinID="LeftButton" meta:resourcekey="STORE_BUTTON" />
            <asp:Button ID="btnCancelMailSettings" runat="server" Text="Cancel" OnClick="btnCancelMailSettings_Click" CausesValidation="false" SkinID="RightButton" meta:resourcekey="CANCEL_BUTTON" />
        </td></tr>
    </table>
</asp:Content>
