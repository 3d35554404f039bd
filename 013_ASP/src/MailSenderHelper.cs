/*
 * Defines notification message-type codes and queues a password-reset mail for a principal.
 */
using System;

public class MailSenderHelper
{
    /// <summary>
    /// Типы сообщений для отправки
    /// </summary>
    public enum MessageType
    {
        UndefinedMessageType = 0,
        GeneralNotification = 1,
        LicensePagesCountNotification = 2,
        LicenseExpirationDateNotification = 3,
        HDDMinVolumeNotification = 4,
        NewPermissionRequestNotification = 5,
    }

    public MailSenderHelper()
    {
        
    }

    /// <summary>
    /// Looks up the principal's name, fills the localized reset subject and body with that name and
    /// the new password, and hands them to the application server's queue under the principal id
    /// instead of sending them directly.
    /// </summary>
    public static void SendResetPasswordNotification(int principalId, String newPassword)
    {
        String userName = SqlDBManager.GetUserName(principalId, Configuration.CurrentConnectionString);
        String subject = ResourceHelper.LoadResString("MAIL_MSG_RESETPASSWORD_SUBJECT");
        String body = String.Format(ResourceHelper.LoadResString("MAIL_MSG_RESETPASSWORD_BODYBIG"), userName, newPassword);
        ApplicationServerHelper AS = new ApplicationServerHelper();
        AS.AddMessageToQueue(principalId, subject, body);
    }
}
