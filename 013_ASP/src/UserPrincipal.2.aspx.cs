using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.DirectoryServices.AccountManagement;
using System.Web.Security;
using TalsatorDalLib.Model;
using TalsatorDalLib.DAL;

using DbcDalLib.SpecializedDAL;
using System.Net.Mail;
using System.Text;
using BdpDalLib.Helpers;
public partial class UserPrincipal : LocalizedPage
{
    #region "Private Consts"
    /// <summary>
    /// Псевдоним группы ролей поставщика, содержашей роль ConsumerBatch
    /// </summary>
    private const string SUPPLIER_ROLE_NAME = "SUPPLIER";

    /// <summary>
    /// Псевдоним группы ролей поставщика, содержашей роль ConsumerBatch
    /// </summary>
    private const string KLADR_ROLE_NAME = "KLADR";

    // User info keys
    /// <summary>
    /// Идентификатор текущего пользователя
    /// </summary>
    private const string USER_ID_KEY = "USER_ID";
    /// <summary>
    /// Имя пользователя
    /// </summary>
    private const string USER_LOGIN_KEY = "USER_LOGIN";
    /// <summary>
    /// Полное имя пользователя
    /// </summary>
    private const string USER_FULL_NAME_KEY = "USER_FULL_NAME";
    /// <summary>
    /// Адрес электронной почты пользователя
    /// </summary>
    private const string USER_EMAIL_KEY = "USER_EMAIL";
    /// <summary>
    /// Группы, в которые включен пользователь
    /// </summary>
    private const string USER_GROUPS_KEY = "USER_GROUPS";
    /// <summary>
    /// Роли, приписанные пользователю
    /// </summary>
    private const string USER_ROLES_KEY = "USER_ROLES";
    #endregion

    #region "Private Vars"
    /// <summary>
    /// Текущий редактируемый пользователь
    /// </summary>
    private PrincipalUser editableUser;
    #endregion

    /// <summary>
    /// Загрузка страницы
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Page_Load(object sender, EventArgs e)
    {
        // A missing "id" means a new user (0); a non-numeric "id" throws FormatException here
        // before any other handling.
        int userId = this.Request.QueryString["id"] != null ? Convert.ToInt32(this.Request.QueryString["id"]) : 0;

        // Если это новый пользователь, прячем кнопку сброса пароля
        btnResetPassword.Visible = (userId != 0);
        // Если страницу открывают впервые - заполняем поля
        if (!IsPostBack)
        {
            // ViewState is only seeded for a new user; an existing user's snapshot goes to Session
            // instead, so the two paths keep their data in different stores.
            if (userId == 0)
            {
                // Создаем нового пользователя
                this.editableUser = new PrincipalUser();
                // Пустые группы, роли
                this.ViewState[USER_GROUPS_KEY] = new int[0];
                this.ViewState[USER_ROLES_KEY] = new int[0];
            }
            else
            {
                // Заполняем инфу по пользователю
                LoadUserSecurityInfo(userId);
            }
        }
        else if (userId != 0)
        {
            // Восстанавливаем редактируемого пользователя
            this.editableUser = new PrincipalUser(userId);
        }
    }

    /// <summary>
    /// Сохранить информацию по пользователю
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Save(object sender, EventArgs e)
    {
        // Проверяем на валидность по 
        if (!IsValid)
            return;

        // Создаем из пришедших данных объект пользоваетля
        MakePrincipalUser();

        // Сохраняем результат
        if (editableUser.Save())
        {
            // Reached only after a successful Save, so editableUser.Id is set; the cast throws if
            // Id is still null.
            DepartmentDAL departmentDAL = new DepartmentDAL();
            List<Department> userDepartments;
            userDepartments = departmentDAL.GetUserDepartments((int)editableUser.Id);

            // No departments means nobody to notify: the user is saved but the status shows a mail
            // configuration error and no mail is sent.
            if (userDepartments == null || userDepartments.Count == 0)
            {
                LabelStatus.Text = ResourceHelper.LoadResString("MSG_ERROR_MAILSEND_CONFIG");
                LabelStatus.CssClass = "labelStatusError";
            }
            else
            {
                List<string> mailsDepartment = new List<string>();
                foreach (Department item in userDepartments)
                {
                    // A null address flags a configuration error but the loop continues; an empty
                    // address is skipped silently. A later successful send overwrites that error
                    // text.
                    if (item.Email != null)
                    {
                        if (item.Email.Length > 0)
                        {
                            mailsDepartment.Add(item.Email);
                        }
                    }
                    else
                    {
                        LabelStatus.Text = ResourceHelper.LoadResString("MSG_ERROR_MAILSEND_CONFIG");
                        LabelStatus.CssClass = "labelStatusError";
                    }

                }

                // Отправляем письмо на ящик
                try
                {
                    // The message body reads the user back through UserDAL, so it reflects what
                    // was stored, not what was typed.
                    base.SendMailMessage(ResourceHelper.LoadResString("MAIL_SUBJECT_USER_NEW"), FormatMsgText((int)editableUser.Id), mailsDepartment);
                    LabelStatus.Text = ResourceHelper.LoadResString("MSG_USER_SAVE_SUCCESS");
                    LabelStatus.CssClass = "labelStatusInfo";
                }
                catch (SmtpException)
                {
                    // SMTP failures get their own message, separate from any other failure while
                    // building or sending the mail.
                    LabelStatus.Text = ResourceHelper.LoadResString("MSG_ERROR_MAILSEND_CONFIG1");
                    LabelStatus.CssClass = "labelStatusError";
                }
                catch (Exception exc)
                {
                    LabelStatus.Text = ResourceHelper.LoadResString("MSG_ERROR_USER_SAVE_UNKNOW");
                    LabelStatus.CssClass = "labelStatusError";
                }
            }
        }
        else
        {
            // Save returned false; no mail is attempted.
            LabelStatus.Text = ResourceHelper.LoadResString("MSG_ERROR_USER_SAVE");
            LabelStatus.CssClass = "labelStatusError";
        }
    }

    /// <summary>
    /// Отменить сохранение информации по пользователю и вернуться к списку 
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Cancel(object sender, EventArgs e)
    {
        Response.Redirect("Users.aspx");
    }

    /// <summary>
    /// Проверка на уникальное имя пользователя
    /// </summary>
    /// <param name="source"></param>
    /// <param name="args"></param>
    protected void UniqueNameValidate(object source, ServerValidateEventArgs args)
    {
        // The name is trimmed and upper-cased the same way MakePrincipalUser stores it, so the
        // check compares like with like. A true result from Unique marks the input invalid.
        if ( new PrincipalUser(0).Unique(this.txtUserName.Text.Trim().ToUpper()) )
            args.IsValid = false;
    }

    /// <summary>
    /// Проверка корректности адреса электоннной почты
    /// </summary>
    /// <param name="source"></param>
    /// <param name="args"></param>
    protected void СorrectEmailValidate(object source, ServerValidateEventArgs args)
    {
        // Local part: dot-separated runs without specials, or a quoted string. Domain: a bracketed
        // IPv4 literal, labels ending in two or more letters, or a single bare label, so
        // "admin@localhost" passes.
        if (!System.Text.RegularExpressions.Regex.IsMatch(this.txtEmail.Text,
                        @"^(([^<>()[\]\\.,;:\s@\""]+"
                        + @"(\.[^<>()[\]\\.,;:\s@\""]+)*)|(\"".+\""))@"
                        + @"((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}])|(([a-zA-Z\-0-9]+\.)+"
                        + @"[a-zA-Z]{2,})|(([a-zA-Z\-0-9])+))$")
            )
                args.IsValid = false;
    }

    /// <summary>
    /// Сброс пароля пользователя
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void btnResetPassword_Click(object sender, EventArgs e)
    {
        // Reads the query string again; a missing "id" gives 0 and nothing is reset.
        int userId = Convert.ToInt32(this.Request.QueryString["id"]);
        // Юзер есть не новый - выполняем сброс пароля
        if (userId > 0)
        {
            // The note about the reset appears only when ResetPassword reports success.
            lblAlsoPasswordReset.Visible = this.editableUser.ResetPassword();
        }
    }

   /// <summary>
    /// Загрузка информации по пользователю
    /// </summary>
    /// <param name="userId"></param>
    private void LoadUserSecurityInfo(int userId)
    {
        editableUser = new PrincipalUser(userId);
        
        // These Session entries are shared by every page of the session, so opening a second user
        // in another tab replaces them.
        Session[USER_ID_KEY] = editableUser.Id;
        Session[USER_LOGIN_KEY] = editableUser.SamName;
        Session[USER_EMAIL_KEY] = editableUser.EMail;
        Session[USER_FULL_NAME_KEY] = editableUser.DisplayName;
        Session[USER_GROUPS_KEY] = editableUser.GetGroupsIds();
        Session[USER_ROLES_KEY] = editableUser.GetRolesIds();
        
        // Заполняем контролы значениями по умочанию из текущего пользователя
        txtUserName.Text = Convert.ToString(Session[USER_LOGIN_KEY]);
        txtFullName.Text = Convert.ToString(Session[USER_FULL_NAME_KEY]);
        txtEmail.Text = Convert.ToString(Session[USER_EMAIL_KEY]);
        
        // Setting Groups reloads its list and raises GroupsListChange, so Roles is set again
        // through that handler as well.
        Groups.SelectedItemsIds = this.editableUser.GroupsIds;
        Roles.SelectedItemsIds = this.editableUser.RolesIds;
        
        // Called with null newVal, so the per-group role collection in the handler is skipped and
        // only the stored roles are applied.
        Groups_GroupsListChange(this, null);
    }
    
    /// <summary>
    /// Создание объекта пользователя из данных формы
    /// </summary>
    /// <returns></returns>
    private PrincipalUser MakePrincipalUser()
    {
        // Создаем юзера
        PrincipalUser user =  (this.editableUser == null) ? new PrincipalUser() : this.editableUser;

        // заполняем поля
        user.SamName = this.txtUserName.Text.Trim().ToUpper();

        // set full name
        user.DisplayName = txtFullName.Text;

        // email
        user.EMail = this.txtEmail.Text;

        // set description
        user.Description = @"UserCretedFrom_TALSATOR_application";

        // Сохраняем результат
        if (user.Id == 0)
            this.editableUser = user;

        // Login is stored trimmed and upper-cased, so "ivanov " and "IVANOV" save as the same
        // account name.
        return user;
    }

    /// <summary>
    /// Если был изменен набор групп, то ограничиваем роли только доступными для выбора,
    /// на основании документов объединяющих группы и роли
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="newVal"></param>
    protected void Groups_GroupsListChange(object sender, List<ListItem> newVal)
    {
        List<int> groupsIds = new List<int>(this.Groups.SelectedItemsIds);
        List<int> roleIds = new List<int>();
        // Roles are gathered only for groups newly ticked on a postback for an existing user;
        // roleIds is not applied afterwards.
        if (editableUser != null && editableUser.Id > 0 && newVal != null && IsPostBack)
        {
            foreach (ListItem li in newVal)
            {
                int groupId;
                if (Int32.TryParse(li.Value, out groupId))
                    if (!editableUser.GroupsIds.Contains(groupId))
                    {
                        PrincipalGroup group = new PrincipalGroup(groupId);
                        List<int> roleListInGroup = group.GetRolesIds();
                        foreach (int roleId in roleListInGroup)
                            if (!roleIds.Contains(roleId))
                                roleIds.Add(roleId);
                    }
            }
        }
        
        // The role selection is always reset to the user's stored roles, or to none for a new
        // user, regardless of the group choice.
        Roles.SelectedItemsIds = (editableUser != null && editableUser.Id > 0 ? editableUser.RolesIds : new List<int>());        
    }

    /// <summary>
    /// Builds the plain-text notice of a saved account sent to the user's departments.
    /// </summary>
    private string FormatMsgText(int UserId)
    {
        var builder = new StringBuilder();
        string msgText;

        UserDAL userDAL = new UserDAL();
        User user = userDAL.SelectUser(UserId);

        msgText = ResourceHelper.LoadResString("MSG_CREATED");

        builder.Append(msgText); builder.Append(Environment.NewLine);
        builder.Append("-------------------------------- ");

        msgText = ResourceHelper.LoadResString("MSG_ID");
        builder.Append(Environment.NewLine);
        builder.Append(msgText);
        builder.Append(user.Id.ToString());
        builder.Append(Environment.NewLine);

        msgText = ResourceHelper.LoadResString("MSG_LOGIN");
        builder.Append(msgText);
        builder.Append(user.Login);
        builder.Append(Environment.NewLine);

        msgText = ResourceHelper.LoadResString("MSG_USER_MAIL");
        builder.Append(msgText);
        builder.Append(user.Mail);
        builder.Append(Environment.NewLine);

        msgText = ResourceHelper.LoadResString("MSG_FULL_NAME");
        builder.Append(msgText);
        builder.Append(user.FullName);
        builder.Append(Environment.NewLine);

        builder.Append("-------------------------------- ");

        return builder.ToString();
    }
}
