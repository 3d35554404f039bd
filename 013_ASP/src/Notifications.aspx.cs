/*
 * Shows and saves the admin settings for four kinds of email notification and for the SMTP
 * connection that sends them. Page_Load turns away users without admin permission; on the first
 * request it fills each notification section from its stored subscribers and templates, or from
 * localized defaults, and then loads the SMTP fields. The checkbox handlers show or hide a
 * section, and unchecking one resets its fields in the page only; btnStore_Click validates the
 * whole page, writes subscriptions, templates and thresholds, then redirects so the page reloads
 * from storage. SMTP settings are saved separately after validating the "MailSettings" group, with
 * the login and password encrypted by SmtpCryptoKey, and every setting here is read and written
 * under user id -1.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Data;


public partial class Notifications : BasePage, IMonitoringPage
{
    /// <summary>
    /// Used both to encrypt the SMTP login and password in btnStoreMailSettings_Click and to
    /// decrypt the login in loadMailSettings, so both sides must use the same value for stored
    /// logins to read back.
    /// </summary>
    private const string SmtpCryptoKey = "SMTP_CRYPTO_KEY_PLACEHOLDER";

    #region Public Properties
    public void RefreshData()
    {
    }
    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.Notifications;
        }
    }
    public bool IsSortable
    {
        get
        {
            return false;
        }
    }
    #endregion 

    /// <summary>
    /// Runs the permission check on every request, postbacks included, so no handler below can act
    /// for a non-admin.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        int userId = Configuration.CurrentUserId;
        string connectionString = Configuration.CurrentConnectionString;
        bool userHasPermission = SqlDBManager.HasAdminPermission(connectionString, userId);
        // Server.Transfer ends execution of this page, so the loading below runs only for users
        // with admin permission.
        if (!userHasPermission)
        {
            // transfer to access denied page
            Server.Transfer("AccessDenied.aspx", false);
        }

        // Only on the first request: on postback the controls hold the user's edits from view
        // state, and reloading here would overwrite them before the click handlers read them.
        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "SettingsItem";
            loadSettings();
            setAlertMessages();

            loadMailSettings();
        }
    }

    /// <summary>
    /// Each of the four checkbox handlers follows this pattern: it toggles its panel and, on
    /// uncheck, resets that section. Nothing reaches the database until Store is clicked.
    /// </summary>
    protected void chkBoxErrors_CheckedChanged(object sender, EventArgs e)
    {
        pnlErrorsNotification.Visible = chkBoxErrors.Checked;
        setUnsetSubscriptionProperty(chkBoxErrors.Checked, MailSenderHelper.MessageType.GeneralNotification);
    }

    protected void chkBoxNewPermRequest_CheckedChanged(object sender, EventArgs e)
    {
        pnlNewPermRequestNotification.Visible = chkBoxNewPermRequest.Checked;
        setUnsetSubscriptionProperty(chkBoxNewPermRequest.Checked, MailSenderHelper.MessageType.NewPermissionRequestNotification);
    }

    protected void chkBoxLicenseNotification_CheckedChanged(object sender, EventArgs e)
    {
        pnlLicensePercentNotification.Visible = chkBoxLicenseNotification.Checked;
        setUnsetSubscriptionProperty(chkBoxLicenseNotification.Checked, MailSenderHelper.MessageType.LicensePagesCountNotification);
    }

    protected void chkBoxLicenseDaysNotification_CheckedChanged(object sender, EventArgs e)
    {
        pnlLicenseDaysNotification.Visible = chkBoxLicenseDaysNotification.Checked;   
        setUnsetSubscriptionProperty(chkBoxLicenseDaysNotification.Checked, MailSenderHelper.MessageType.LicenseExpirationDateNotification);
    }

    protected void btnStore_Click(object sender, EventArgs e)
    {
        // Validate() runs the server validators below, so an enabled section with no subscribers,
        // a percent outside 1..100 or a non-positive day count blocks the whole save.
        Validate();
        if (IsValid)
        {
        // General notifications have no editable template, so empty subject, body and additional
        // text are passed.
        storeSubscribtion(chkBoxErrors.Checked,
            MailSenderHelper.MessageType.GeneralNotification,
            ErrorsNotifUsersList.UsersList,
            "", "", "");

        storeSubscribtion(chkBoxNewPermRequest.Checked,
            MailSenderHelper.MessageType.NewPermissionRequestNotification,
            NewPermRequestNotifUsersList.UsersList,
            txtNewPermRequestNotificationSubject.Text,
            litNewPermRequestNotificationBody.Text,
            txtNewPermRequestNotificationBody.Text);

        storeSubscribtion(chkBoxLicenseNotification.Checked,
            MailSenderHelper.MessageType.LicensePagesCountNotification,
            LicensePercentNotifUsersList.UsersList,
            txtLicensePercentNotificationSubject.Text,
            litLicensePercentNotificationBody.Text,
            txtLicensePercentNotificationBody.Text);

        // The thresholds are saved even when their notification is off, but loadSettings reads
        // them back only while that notification has subscribers.
        SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString,  -1, "LicencePagesPercentNotification", txtPagesPercent.Text);


        storeSubscribtion(chkBoxLicenseDaysNotification.Checked,
            MailSenderHelper.MessageType.LicenseExpirationDateNotification,
            LicenseDaysNotifUsersList.UsersList,
            txtLicenseDaysNotificationSubject.Text,
            litLicenseDaysNotificationBody.Text,
            txtLicenseDaysNotificationBody.Text);

        SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString, -1, "LicenceDaysCountNotification", txtDaysCount.Text);

        // Redirecting issues a fresh GET, so loadSettings shows what was actually stored rather
        // than the posted control state.
        Response.Redirect("Notifications.aspx");
        }
    }

    /// <summary>
    /// Refills the notification sections from storage. Like Page_Load, it only ever checks a box;
    /// it never unchecks one.
    /// </summary>
    protected void btnCancel_Click(object sender, EventArgs e)
    {
        loadSettings();
    }

    #region Private methods
    /// <summary>
    /// Off deletes every subscription of the type (null user) and returns before UpdateMessageType,
    /// so template edits for a disabled section are not saved. On syncs subscribers: for example,
    /// stored {3,5} and selected {5,7} delete 3, then call AddMessageSubscription for both 5 and 7,
    /// then store the templates.
    /// </summary>
    private void storeSubscribtion(bool subscribeIsOn, MailSenderHelper.MessageType messageType,  DataTable controlUserList,
                                   string subjectTemplate, string bodyTemplate, string additionalBodyText)
    {
        if (!subscribeIsOn)
        {
            SqlDBManager.DeleteMessageSubscription(Configuration.CurrentConnectionString, null, messageType);
            return;
        }

        DataTable oldControlUsersList = SqlDBManager.GetAllMessageSubscription(Configuration.CurrentConnectionString, messageType);
        foreach (DataRow dr in oldControlUsersList.Rows)
        {
            Int32 userId = Convert.ToInt32(dr["PrincipalId"]);
            // DataTable.Select with the filter "Id=5" returns the matching rows of the selector's
            // table; an empty result means the stored subscriber was removed in the page.
            if (controlUserList.Select(string.Format("Id={0}", userId)).Length == 0)
            {
                SqlDBManager.DeleteMessageSubscription(Configuration.CurrentConnectionString, userId, messageType);
            }
        }
        if(controlUserList !=null)
        {
            foreach (DataRow drUser in controlUserList.Rows)
            {
                SqlDBManager.AddMessageSubscription(Configuration.CurrentConnectionString, Convert.ToInt32(drUser["Id"]), messageType);
            }
        }
        SqlDBManager.UpdateMessageType(Configuration.CurrentConnectionString, messageType, subjectTemplate, bodyTemplate, additionalBodyText);
    }
    /// <summary>
    /// For each notification type, stored subscribers decide the state: if any exist, the box is
    /// checked and the template comes from the database; otherwise the template comes from local
    /// resources. Threshold boxes get the stored setting (defaults 10 and 30) only when subscribed,
    /// otherwise the fixed defaults.
    /// </summary>
    private void loadSettings()
    {
        // Load All settings
        //Global errors.
        DataTable usersList = SqlDBManager.GetAllMessageSubscription(Configuration.CurrentConnectionString, MailSenderHelper.MessageType.GeneralNotification);
        if (usersList.Rows.Count > 0)
        {
            chkBoxErrors.Checked = true;
            ErrorsNotifUsersList.UsersList = createUserListBySubscribersList(usersList);
        }
        // Set from the checkbox after the branch so the panel matches it in both cases.
        pnlErrorsNotification.Visible = chkBoxErrors.Checked;
        //New permission request.
        usersList = SqlDBManager.GetAllMessageSubscription(Configuration.CurrentConnectionString, MailSenderHelper.MessageType.NewPermissionRequestNotification);
        if (usersList.Rows.Count > 0)
        {
            chkBoxNewPermRequest.Checked = true;
            loadTemplateFromDB(txtNewPermRequestNotificationSubject, litNewPermRequestNotificationBody,
                txtNewPermRequestNotificationBody, MailSenderHelper.MessageType.NewPermissionRequestNotification);
            NewPermRequestNotifUsersList.UsersList = createUserListBySubscribersList(usersList);
        }
        else
        {
            loadTemplateFromResource(txtNewPermRequestNotificationSubject, litNewPermRequestNotificationBody,
                txtNewPermRequestNotificationBody, MailSenderHelper.MessageType.NewPermissionRequestNotification);

        }
        pnlNewPermRequestNotification.Visible = chkBoxNewPermRequest.Checked;

        //Pages limit
        usersList = SqlDBManager.GetAllMessageSubscription(Configuration.CurrentConnectionString, MailSenderHelper.MessageType.LicensePagesCountNotification);
        if (usersList.Rows.Count > 0)
        {
            chkBoxLicenseNotification.Checked = true;
            loadTemplateFromDB(txtLicensePercentNotificationSubject, litLicensePercentNotificationBody,
                txtLicensePercentNotificationBody, MailSenderHelper.MessageType.LicensePagesCountNotification);

            LicensePercentNotifUsersList.UsersList = createUserListBySubscribersList(usersList);
            // Falls back to 10 when the setting is absent, the same figure used when unsubscribed
            // and on uncheck.
            txtPagesPercent.Text = Configuration.GetIntSettingOrDefault("LicencePagesPercentNotification", 10).ToString();
        }
        else
        {
            loadTemplateFromResource(txtLicensePercentNotificationSubject, litLicensePercentNotificationBody,
                txtLicensePercentNotificationBody, MailSenderHelper.MessageType.LicensePagesCountNotification);
            txtPagesPercent.Text = "10";
        }
        pnlLicensePercentNotification.Visible = chkBoxLicenseNotification.Checked;

        //Day limit
        usersList = SqlDBManager.GetAllMessageSubscription(Configuration.CurrentConnectionString, MailSenderHelper.MessageType.LicenseExpirationDateNotification);
        if (usersList.Rows.Count > 0)
        {
            chkBoxLicenseDaysNotification.Checked = true;
            loadTemplateFromDB(txtLicenseDaysNotificationSubject, litLicenseDaysNotificationBody,
                txtLicenseDaysNotificationBody, MailSenderHelper.MessageType.LicenseExpirationDateNotification);

            LicenseDaysNotifUsersList.UsersList = createUserListBySubscribersList(usersList);
            // Falls back to 30 days, matching the reset value in setUnsetSubscriptionProperty.
            txtDaysCount.Text = Configuration.GetIntSettingOrDefault("LicenceDaysCountNotification", 30).ToString();
        }
        else
        {
            loadTemplateFromResource(txtLicenseDaysNotificationSubject, litLicenseDaysNotificationBody,
                txtLicenseDaysNotificationBody, MailSenderHelper.MessageType.LicenseExpirationDateNotification);
            txtDaysCount.Text = "30";
        }
        pnlLicenseDaysNotification.Visible = chkBoxLicenseDaysNotification.Checked;
    }
    /// <summary>
    /// Reads the stored subject, body and additional text for the type from the first row of
    /// GetMessageType. The Assert requires that row to exist, because a checked section must have a
    /// stored template.
    /// </summary>
    private void loadTemplateFromDB(TextBox textSubjectTemplate, Literal ltBodyTemplate, TextBox textAdditionalBodyText, MailSenderHelper.MessageType messageType)
    {
        DataTable dt = SqlDBManager.GetMessageType(Configuration.CurrentConnectionString, messageType);
        Utility.Assert(dt.Rows.Count > 0, string.Format("Unknown messageTypeId = {0}({1}).", (int)messageType, messageType));
        textSubjectTemplate.Text = Utility.IIF(Convert.ToString(dt.Rows[0]["SubjectTemplate"]), "");
        ltBodyTemplate.Text = Utility.IIF(Convert.ToString(dt.Rows[0]["BodyTemplate"]), "");
        textAdditionalBodyText.Text = Utility.IIF(Convert.ToString(dt.Rows[0]["AdditionalBodyText"]), "");
    }
    /// <summary>
    /// Builds the table for a user selector: it starts from GetUsersInGroup(-1) and appends one row
    /// per subscriber, looked up with GetUsers. Each subscriber id must resolve to a user, or the
    /// Assert reports MSG_UNDEF_SUBSCRIBER.
    /// </summary>
    private DataTable createUserListBySubscribersList(DataTable subscribers)
    {
        DataTable usersList = SqlDBManager.GetUsersInGroup(Configuration.CurrentConnectionString, -1);
        foreach (DataRow row in subscribers.Rows)
        {
            Int32 userId = Convert.ToInt32(row["PrincipalId"]);
            DataTable userRow = SqlDBManager.GetUsers(Configuration.CurrentConnectionString, userId);

            Utility.Assert(userRow.Rows.Count > 0, "MSG_UNDEF_SUBSCRIBER", userId);
            // Rows.Add fills the columns by position, so Id, Name, FullName and Email must match
            // the column order of the table returned by GetUsersInGroup.
            usersList.Rows.Add(userRow.Rows[0]["Id"], userRow.Rows[0]["Name"], userRow.Rows[0]["FullName"], userRow.Rows[0]["Email"]);
        }
        return usersList;
    }
    private void setAlertMessages()
    {
        setAlertMessage(chkBoxErrors);
        setAlertMessage(chkBoxNewPermRequest);
        setAlertMessage(chkBoxLicenseNotification);
        setAlertMessage(chkBoxLicenseDaysNotification);
    }
    private void setAlertMessage(CheckBox ctrl)
    {
        // Clears every existing attribute on the checkbox before adding the script, so only this
        // onclick remains.
        ctrl.Attributes.Clear();
        // When a click unchecks the box, the user is asked to confirm. Declining returns false,
        // which cancels the click, so the box stays checked and no postback or reset happens.
        ctrl.Attributes.Add("onclick", string.Format("if (!this.checked) if (!confirm(\"{0}\")) return false;  ",
            GetLocalResourceString("UNSUBSCRIBE_CONFIRM_MSG")));
    }

    /// <summary>
    /// Fills a section with the localized default subject and body and blanks the additional text.
    /// General and undefined types leave the subject and body untouched. Each known type also
    /// copies its body template into its own hidden field, whichever controls were passed in.
    /// </summary>
    private void loadTemplateFromResource(TextBox textSubjectTemplate, Literal ltBodyTemplate, TextBox textAdditionalBodyText, MailSenderHelper.MessageType messageType)
    {
        textAdditionalBodyText.Text = "";

        switch (messageType)
        {
            case MailSenderHelper.MessageType.UndefinedMessageType:
            case MailSenderHelper.MessageType.GeneralNotification:
                break;
            case MailSenderHelper.MessageType.LicensePagesCountNotification:
                textSubjectTemplate.Text = GetLocalResourceString("PAGE_LIM_NOTIF_SUBJ_TEMPLATE");
                ltBodyTemplate.Text = GetLocalResourceString("PAGE_LIM_NOTIF_BODY_TEMPLATE");
                hiddLicensePercentNotificationBody.Value = GetLocalResourceString("PAGE_LIM_NOTIF_BODY_TEMPLATE");
                break;
            case MailSenderHelper.MessageType.LicenseExpirationDateNotification:
                textSubjectTemplate.Text = GetLocalResourceString("DAY_LIM_NOTIF_SUBJ_TEMPLATE");
                ltBodyTemplate.Text = GetLocalResourceString("DAY_LIM_NOTIF_BODY_TEMPLATE");
                hiddLicenseDaysNotificationBody.Value = GetLocalResourceString("DAY_LIM_NOTIF_BODY_TEMPLATE");
                break;
            case MailSenderHelper.MessageType.NewPermissionRequestNotification:
                textSubjectTemplate.Text = GetLocalResourceString("NEW_PERM_REQUEST_NOTIF_SUBJ_TEMPLATE");
                ltBodyTemplate.Text = GetLocalResourceString("NEW_PERM_REQUEST_NOTIF_BODY_TEMPLATE");
                hiddNewPermRequestNotificationBody.Value=GetLocalResourceString("NEW_PERM_REQUEST_NOTIF_BODY_TEMPLATE");
                break;
            default:
                break;
        }

    }

    /// <summary>
    /// Acts only when a box is unchecked; checking one only shows its panel. The section's
    /// threshold, additional text and template go back to their defaults, and its selector is
    /// emptied.
    /// </summary>
    private void setUnsetSubscriptionProperty(bool isSet, MailSenderHelper.MessageType messageType)
    {
        if (!isSet)
        {
            SimplePrincipalUsersSelector usersListControl=null;
            switch (messageType)
            {
                case MailSenderHelper.MessageType.UndefinedMessageType:
                    break;
                case MailSenderHelper.MessageType.GeneralNotification:
                    usersListControl = ErrorsNotifUsersList;
                    break;
                case MailSenderHelper.MessageType.LicensePagesCountNotification:
                    usersListControl = LicensePercentNotifUsersList;
                    // The same default of 10 used by loadSettings when there are no subscribers.
                    txtPagesPercent.Text = "10";
                    txtLicensePercentNotificationBody.Text = "";
                    loadTemplateFromResource(txtLicensePercentNotificationSubject, litLicensePercentNotificationBody,
                        txtLicensePercentNotificationBody, MailSenderHelper.MessageType.LicensePagesCountNotification);
                    break;
                case MailSenderHelper.MessageType.LicenseExpirationDateNotification:
                    usersListControl = LicenseDaysNotifUsersList;
                    txtDaysCount.Text = "30";
                    txtLicenseDaysNotificationBody.Text = "";
                    loadTemplateFromResource(txtLicenseDaysNotificationSubject, litLicenseDaysNotificationBody,
                        txtLicenseDaysNotificationBody, MailSenderHelper.MessageType.LicenseExpirationDateNotification);
                    break;
                case MailSenderHelper.MessageType.NewPermissionRequestNotification:
                    usersListControl = NewPermRequestNotifUsersList;
                    txtNewPermRequestNotificationBody.Text = "";
                    loadTemplateFromResource(txtNewPermRequestNotificationSubject, litNewPermRequestNotificationBody,
                        txtNewPermRequestNotificationBody, MailSenderHelper.MessageType.NewPermissionRequestNotification);
                    break;
                default:
                    break;
            }
            if (usersListControl != null && usersListControl.UsersList != null)
            {
                // Clearing the rows and then calling AcceptChanges leaves an empty table with no
                // pending row changes. ReloadData then redraws the selector, so the validator sees
                // zero rows if the box is rechecked without picking users.
                usersListControl.UsersList.Rows.Clear();
                usersListControl.UsersList.AcceptChanges();   

                usersListControl.ReloadData();
            }

        }
    }

    #endregion
    #region Validation

    protected void pagePercentValidator_ServerValidate(object source, ServerValidateEventArgs args)
    {
        // An empty percent passes; see percentValidate.
        args.IsValid = percentValidate(txtPagesPercent.Text);
    }

    protected void ErrorsNotifUsersList_ServerValidate(object source, ServerValidateEventArgs args)
    {
        // The subscriber list is required only while its notification is enabled; a disabled
        // section always passes.
        args.IsValid = true;
        if (chkBoxErrors.Checked)
        {
            args.IsValid = (ErrorsNotifUsersList.UsersList != null && ErrorsNotifUsersList.UsersList.Rows.Count > 0);
        }
    }

    protected void NewPermRequestNotifUsersListValidator_ServerValidate(object source, ServerValidateEventArgs args)
    {
        args.IsValid = true;
        if (chkBoxNewPermRequest.Checked)
        {
            args.IsValid = (NewPermRequestNotifUsersList.UsersList != null && NewPermRequestNotifUsersList.UsersList.Rows.Count > 0);
        }
    }

    protected void LicensePercentNotifUsersListValidator_ServerValidate(object source, ServerValidateEventArgs args)
    {
        args.IsValid = true;
        if (chkBoxLicenseNotification.Checked)
        {
            args.IsValid = (LicensePercentNotifUsersList.UsersList != null && LicensePercentNotifUsersList.UsersList.Rows.Count > 0);
        }
    }

    protected void LicenseDaysNotifUsersListValidator_ServerValidate(object source, ServerValidateEventArgs args)
    {
        args.IsValid = true;
        if (chkBoxLicenseDaysNotification.Checked)
        {
            args.IsValid = (LicenseDaysNotifUsersList.UsersList != null
                && LicenseDaysNotifUsersList.UsersList.Rows.Count > 0);
        }
    }

    /// <summary>
    /// args.IsValid starts true and is only ever set to false, so an empty box passes. "7" passes,
    /// while "0", "-5" and "abc" fail.
    /// </summary>
    protected void txtDaysCountValidator_ServerValidate(object source, ServerValidateEventArgs args)
    {
        if (!string.IsNullOrEmpty(txtDaysCount.Text))
        {
            int parsedValue = 0;
            if (!int.TryParse(txtDaysCount.Text, out parsedValue))
            {
                args.IsValid = false;
            }
            else
            {
                if (parsedValue <= 0)
                {
                    args.IsValid = false;
                }                
            }
        }
    }

    #endregion

    /// <summary>
    /// Accepts empty text or a whole number from 1 to 100. For example, "" and "100" give true,
    /// while "0", "101" and "5.5" give false.
    /// </summary>
    private bool percentValidate(String val)
    {
        bool result = true;
        if (!string.IsNullOrEmpty(val))
        {
            int parsedValue = 0;
            if (!int.TryParse(val, out parsedValue))
            {
                result = false;
            }
            else
            {
                if (parsedValue <= 0 || parsedValue > 100)
                {
                    result = false;
                }
            }
        }

        return result;
    }

    /// <summary>
    /// Fills the SMTP fields from stored settings, with default port "25" and an empty server. The
    /// login is decrypted for display. The password boxes are emptied and their "value" attribute
    /// removed, so the stored password is never written back into the page.
    /// </summary>
    private void loadMailSettings()
    {
        txtSmtpServer.Text = getMaillingSettingOrDefault("SMTPServer", "");
        txtSMTPPort.Text = getMaillingSettingOrDefault("SMTPPort", "25").ToString();
        string decryptedSMTPLogin =  Utility.DecryptAES(getMaillingSettingOrDefault("SMTPLogin", ""), SmtpCryptoKey);
        if (!String.IsNullOrEmpty(decryptedSMTPLogin))
        {
            txtSMTPLogin.Text = decryptedSMTPLogin;
        }
        else
        {
            txtSMTPLogin.Text = "";
        }
        txtSMTPPassword.Text = "";
        txtSMTPPasswordRepeat.Text = "";
        txtSMTPPassword.Attributes.Remove("value");
        txtSMTPPasswordRepeat.Attributes.Remove("value");

        // Uses the int overload, so any non-zero stored value checks SSL.
        // btnStoreMailSettings_Click writes only "1" or "0".
        if (getMaillingSettingOrDefault("IsSMTPUseSSL", 0) == 0)
        {
            chkSMTPUseSSL.Checked = false;
        }
        else
        {
            chkSMTPUseSSL.Checked = true;
        }
    }

    /// <summary>
    /// Validate("MailSettings") runs only that group's validators, keeping the notification
    /// validators from blocking an SMTP save.
    /// </summary>
    protected void btnStoreMailSettings_Click(object sender, EventArgs e)
    {
        Validate("MailSettings");
        // A typed password with an empty repeat box is rejected through cvPassword before IsValid
        // is read.
        if (!String.IsNullOrEmpty(txtSMTPPassword.Text) && String.IsNullOrEmpty(txtSMTPPasswordRepeat.Text))
        {
            cvPassword.IsValid = false;
        }
        if (IsValid)
        {
            txtSMTPPassword.Attributes.Remove("value");
            txtSMTPPasswordRepeat.Attributes.Remove("value");

            SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString, -1, "SMTPServer", txtSmtpServer.Text);
            SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString, -1, "SMTPPort", txtSMTPPort.Text);
            // The login is always encrypted and saved, even when empty.
            SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString, -1, "SMTPLogin",
                Utility.EncryptAES(txtSMTPLogin.Text, SmtpCryptoKey));
            // An empty password field keeps the stored password while a login is set.
            if (!String.IsNullOrEmpty(txtSMTPPassword.Text) || String.IsNullOrEmpty(txtSMTPLogin.Text))
            {
                SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString, -1, "SMTPPassword",
                    Utility.EncryptAES(txtSMTPPassword.Text, SmtpCryptoKey));
            }
           // Stored as "1" or "0" text, which the int overload of getMaillingSettingOrDefault
           // parses back.
           if (chkSMTPUseSSL.Checked)
           {
               SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString, -1, "IsSMTPUseSSL", "1");
           }
           else
           {
               SqlDBManager.SaveUserSetting(Configuration.CurrentConnectionString, -1, "IsSMTPUseSSL", "0");
           }
        }
    }

    /// <summary>
    /// Returns the stored setting text, or defaultValue when the setting is null or empty.
    /// </summary>
    private String getMaillingSettingOrDefault(String settingMame, String defaultValue)
    {
        string result = defaultValue;
        string settingValue = SqlDBManager.GetUserSetting(Configuration.CurrentConnectionString, -1, settingMame);

        if (String.IsNullOrEmpty(settingValue))
        {
            return defaultValue;
        }
        else
        {
            result = settingValue;
        }

        return result;
    }

    /// <summary>
    /// Same lookup as the string overload, but the stored text must parse as Int32, otherwise the
    /// Assert reports MSG_INVALID_SETTING_TYPE. A missing or empty value yields defaultValue
    /// without parsing.
    /// </summary>
    private Int32 getMaillingSettingOrDefault(string settingMame, Int32 defaultValue)
    {
        Int32 result = defaultValue;
        string settingValue = SqlDBManager.GetUserSetting(Configuration.CurrentConnectionString, -1, settingMame);

        if (String.IsNullOrEmpty(settingValue))
        {
            return defaultValue;
        }

        Utility.Assert(Int32.TryParse(settingValue, out result), "MSG_INVALID_SETTING_TYPE");

        return result;
    }

    /// <summary>
    /// Discards unsaved SMTP edits by reloading from storage, which also blanks both password boxes
    /// again.
    /// </summary>
    protected void btnCancelMailSettings_Click(object sender, EventArgs e)
    {
        loadMailSettings();
    }
}
