<%@ Page Language="C#" MasterPageFile="Monitoring.master" AutoEventWireup="true" CodeBehind="DBConnection.aspx.cs" Inherits="DBConnection" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" meta:resourcekey="PAGE_NAME" %>

<asp:Content ID="Content1" ContentPlaceHolderID="MonitoringContent" runat="server">   

    <script type="text/javascript">
    function checkFileStorage() {
        var chkStorage = document.getElementById('<%= chkFileStorage.ClientID %>');
        var editStorage = document.getElementById('<%= txtFileStorage.ClientID %>');
        editStorage.disabled = !chkStorage.checked;
    }

    function selectLoginType() {
        var loginList = document.getElementById('<%= loginTypesList.ClientID %>');
        var editUserName = document.getElementById('<%= txtUserName.ClientID %>');
        var editPassword = document.getElementById('<%= txtPassword.ClientID %>');
        var lblUserName = document.getElementById('<%= lblUserName.ClientID %>');
        var lblPassword = document.getElementById('<%= lblPassword.ClientID %>');
        var enabledValue = '<%= 2 %>';
    }
    </script>
 <div>
    <asp:MultiView ID="mainView" runat="server" ActiveViewIndex="0">
        <asp:View ID="infoView" runat="server">
            <asp:Label ID="Label3" runat="server" CssClass="SectionHeader" EnableViewState="false" meta:resourcekey="CURRENT_SERVER_SETTINGS"></asp:Label>            
            <div class="dbSettingsList">
                <asp:MultiView ID="currentView" runat="server" ActiveViewIndex="0" EnableViewState="false">
                    <asp:View ID="emptyView" runat="server">
                        <asp:Label ID="Label6" runat="server" Text="Подключение не настроено" meta:resourcekey="SERVER_IS_NOT_CONFIGURED"></asp:Label>
                    </asp:View>
                    <asp:View ID="settingsView" runat="server">
                        <div class="dbSettingsName">
                            <asp:Label ID="Label7" runat="server" Text="Имя Sql-сервера:" CssClass="dbSetting" meta:resourcekey="SERVER_NAME_LABEL"></asp:Label>
                            <asp:Label ID="Label8" runat="server" Text="Имя базы данных:" CssClass="dbSetting" meta:resourcekey="DB_NAME_LABEL"></asp:Label>
                            <asp:Label ID="Label9" runat="server" Text="Файловое хранилище:" CssClass="dbSetting" meta:resourcekey="FILE_STORAGE_PATH"></asp:Label>
                        </div>
                        <div class="dbSettingsValue">
                            <asp:Label ID="lblSQLServer" runat="server" CssClass="dbSetting"></asp:Label>
                            <asp:Label ID="lblDBName" runat="server" CssClass="dbVersionValue"></asp:Label>
                            <asp:LinkButton ID="btnUpgradeToRequired" runat="server" CssClass="upgradeButton" OnClick="UpgradeToRequiredVersion" meta:resourcekey="UPDATE_TO_REQUIRED"></asp:LinkButton>                          
                            <asp:Label ID="lblFileStorage" runat="server" CssClass="dbStorageValue"></asp:Label>                                
                        </div>
                    </asp:View>
                </asp:MultiView>
            </div>
            
            <div class="dbSettingsButtons">
                <asp:Button ID="btnUpgrade" runat="server" Text="Применить патч" CausesValidation="false" UseSubmitBehavior="false" EnableViewState="false" OnClick="UpgradeDatabase" meta:resourcekey="UPGRADE_EXISTING_DB" />
                <asp:Button ID="bntConnect" runat="server" Text="Подключиться к существующей БД" CausesValidation="false" UseSubmitBehavior="false" EnableViewState="false" OnClick="ConnectDatabase" meta:resourcekey="CONNECT_EXISTING_DB" />
                <asp:Button ID="btnCreate" runat="server" Text="Создать новую" UseSubmitBehavior="false" CausesValidation="false" EnableViewState="false" OnClick="CreateDatabase" meta:resourcekey="CREATE_NEW_DB" />
            </div>
            
            <asp:Label ID="Label10" runat="server" CssClass="projectsHeader" meta:resourcekey="CURRENT_SERVER_PROJECT"></asp:Label>            
            
            <div class="dbSettingsList">
                <asp:ListBox ID="projectsList" runat="server" Rows="4" Width="400px" AutoPostBack="true" OnSelectedIndexChanged="projectsList_SelectedIndexChanged"></asp:ListBox>
            </div>
            <div class="dbSettingsButtons">
                <asp:Button ID="btnRefreshProjects" runat="server" Text="Refresh" CausesValidation="false" EnableViewState="false" OnClick="RefreshProjects" meta:resourcekey="REFRESH_PROJECTS_BUTTON" />
                <asp:Button ID="btnDeleteProject" runat="server" Text="Delete Project" CausesValidation="false" EnableViewState="false" OnClick="DeleteProject" meta:resourcekey="DELETE_PROJECT_BUTTON" />
            </div>
            <br />
            <asp:Label ID="lblNoWinAdminInInfoView" runat="server" ForeColor="Red" CssClass="SectionHeader" Text="IE запущен не в админском режиме, стоит перезапустить IE от имени администратора" Font-Size="8pt" EnableViewState="false" meta:resourcekey="NO_WIN_ADMIN_MESSAGE"></asp:Label>    
            <br />               
            
        </asp:View>
        
        <asp:View ID="editView" runat="server">
            <asp:Label ID="lblEditSettingsHeader" runat="server" CssClass="SectionHeader"></asp:Label>
            <div class="dbSQLTypeSeledctor" >
            <asp:RadioButton ID="rbtnMSSQL" runat="server" Text="MS SQL" AutoPostBack="true" GroupName="sqlType" Checked="true" OnCheckedChanged="rbtnMSSQL_CheckedChanged" /><br />
            <asp:RadioButton ID="rbtnOracle" runat="server" Text="Oracle" AutoPostBack="true" GroupName="sqlType" OnCheckedChanged="rbtnMSSQL_CheckedChanged" />
            </div>
            <div class="dbSettingsList" >
                <div class="dbSettingsName">
                    <asp:Label ID="lblServerName" runat="server" Text="Имя Sql-сервера:" EnableViewState="false" CssClass="dbEditingSettingName" meta:resourcekey="SERVER_NAME_LABEL"></asp:Label>
                    <asp:Label ID="lblDBNamePrompt" runat="server" Text="Имя базы данных:" EnableViewState="false" CssClass="dbEditingSettingName" meta:resourcekey="DB_NAME_LABEL"></asp:Label>
                    <asp:Label ID="lblAuthenticationHeader" runat="server" Text="Аутентификация для доступа к базе данных:" CssClass="dbAuthenticationHeader"></asp:Label>                
                    <asp:Label ID="Label1" runat="server" Text="Тип аутентификации" EnableViewState="false" CssClass="dbAuthenticationSetting" meta:resourcekey="LOGIN_TYPE"></asp:Label>
                    <asp:Label ID="lblUserName" runat="server" Text="Пользователь" EnableViewState="false" CssClass="dbAuthenticationSetting" meta:resourcekey="USER_NAME_LABEL"></asp:Label>
                    <asp:Label ID="lblPassword" runat="server" Text="Пароль" EnableViewState="false" CssClass="dbAuthenticationSetting" meta:resourcekey="PASSWORD_LABEL"></asp:Label>
                </div>
                <div class="dbSettingsValue">
                    <div>
                        <asp:TextBox ID="txtSQLServer" runat="server" CssClass="dbSetting"></asp:TextBox>                
                        <asp:RequiredFieldValidator ID="ServerNameValidator" runat="server" CssClass="dbValidator" ControlToValidate="txtSQLServer" Display="Dynamic" meta:resourcekey="SQLSERVER_NAME_VALIDATOR"></asp:RequiredFieldValidator>
                    </div>
                    <div>
                        <asp:TextBox ID="txtDBName" runat="server" CssClass="dbSetting"></asp:TextBox>
                        <asp:RequiredFieldValidator ID="DBNameValidator" runat="server" ControlToValidate="txtDBName" Display="Dynamic" CssClass="dbValidator" meta:resourcekey="DB_NAME_VALIDATOR"></asp:RequiredFieldValidator>
                        <asp:CustomValidator ID="correctDBNameValidator" runat="server" ErrorMessage="CustomValidator" ControlToValidate="txtDBName" Display="Dynamic" CssClass="dbValidator" OnServerValidate="CheckDBName"></asp:CustomValidator>
                    </div>
                    <asp:DropDownList ID="loginTypesList" runat="server" CssClass="dbAutheticationType" onchange="selectLoginType();"></asp:DropDownList>
                     <div>
                    <asp:TextBox ID="txtUserName" runat="server" CssClass="dbSetting"></asp:TextBox>
                    <asp:CustomValidator ID="userNameValidator" runat="server" ControlToValidate="txtUserName" Display="Dynamic" CssClass="dbValidator" ValidateEmptyText="true" OnServerValidate="CheckUserName" meta:resourcekey="SQL_AUTHENTICATED_USER_VALIDATOR"></asp:CustomValidator>
                    <asp:TextBox ID="txtPassword" runat="server" TextMode="Password" CssClass="dbSetting" OnPreRender="txtPassword_PreRender"></asp:TextBox>
                   </div>
                </div>
                <asp:CheckBox ID="chkFileStorage" runat="server" Text="Set file storage" CssClass="dbStorageValue" onclick="checkFileStorage();" meta:resourcekey="FILE_STORAGE_CHECK" />
                <asp:Label ID="lblPath" runat="server" CssClass="folderPathLabel" meta:resourcekey="FOLDER_PATH"></asp:Label>
                <asp:TextBox ID="txtFileStorage" runat="server" CssClass="dbStorageTextBox"></asp:TextBox>
                <asp:RequiredFieldValidator ID="fileStorageValidator" runat="server" ErrorMessage="File storage path required" ControlToValidate="txtFileStorage" Enabled="false" Display="Dynamic" CssClass="dbValidator" EnableViewState="false" EnableClientScript="false" meta:resourcekey="FILE_STORAGE_VALIDATOR"></asp:RequiredFieldValidator>
                <div class="dbButtons">
                    <asp:Button ID="btnConfigure" runat="server" EnableViewState="false" OnClick="ConfigureServer" meta:resourcekey="CONFIGURE_BUTTON" />
                    <asp:Button ID="btnCancel" runat="server" CausesValidation="false" UseSubmitBehavior="false" EnableViewState="false" OnClick="Cancel" meta:resourcekey="CANCEL_BUTTON" />
                    <asp:Button ID="btnTestConnection" runat="server" Style="width:auto" OnClick="TestConnection" meta:resourcekey="TESTCONNECTION_BUTTON" />                
                </div>                              
            <br />
            <asp:Label ID="lblNoWinAdminInEditView" runat="server" ForeColor="Red" CssClass="SectionHeader" Text="IE запущен не в админском режиме, стоит перезапустить IE от имени администратора" Font-Size="8pt" EnableViewState="false" meta:resourcekey="NO_WIN_ADMIN_MESSAGE"></asp:Label>    
            <br />                 
            </div>
            <asp:CustomValidator ID="sessionExistsValidator" runat="server" ErrorMessage="You cannot change DB while session exists!" Display="Dynamic" CssClass="dbValidator" OnServerValidate="ValidateSessionExisting" meta:resourcekey="SESSION_EXISTS_VALIDATOR"></asp:CustomValidator>
        </asp:View>
        <asp:View ID="upgradeView" runat="server">
            <asp:Label ID="lblUpgradeHeader" runat="server" CssClass="SectionHeader" meta:resourcekey="UPGRADE_HEADER">Обновление базы данных</asp:Label>
            <div class="dbSettingsList">
                <div class="dbUpdateSettings">
                    <asp:Label ID="Label2" runat="server" Text="Укажите путь к файлу скрипта:" meta:resourcekey="SCRIPT_LABEL"></asp:Label>
                    <asp:FileUpload ID="fileUpload" runat="server" CssClass="dbFileUpload" />            
                </div>
                <div class="dbSettingsButtons">
                    <asp:Button ID="btnSave" runat="server" Text="Save" OnClick="Upgrade" meta:resourcekey="UPGRADE_BUTTON" />
                    <asp:Button ID="btnCancelUpgrade" runat="server" UseSubmitBehavior="false" CausesValidation="false" EnableViewState="false" OnClick="Cancel" meta:resourcekey="CANCEL_BUTTON" />                        
                </div>
                <br />
                <asp:Label ID="lblNoWinAdminInUpgradeView" runat="server" ForeColor="Red" CssClass="SectionHeader" Text="IE запущен не в админском режиме, стоит перезапустить IE от имени администратора" Font-Size="8pt" EnableViewState="false" meta:resourcekey="NO_WIN_ADMIN_MESSAGE"></asp:Label>    
                <br />           
            </div>    
        </asp:View>
    </asp:MultiView>
 </div>    
</asp:Content>
