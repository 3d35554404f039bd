Option Strict On
Option Explicit On

Partial Public Class EditProfilePage

    '''<summary>
    '''Image2 control.
    '''</summary>
    Protected Image2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''RoleTitle control.
    '''</summary>
    Protected RoleTitle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''operatorNameLabel control.
    '''</summary>
    Protected operatorNameLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''switchUserButton control.
    '''</summary>
    Protected switchUserButton As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''headerTable control.
    '''</summary>
    Protected headerTable As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''NameTextBox control.
    '''</summary>
    Protected NameTextBox As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ErrorNameMessageLiteral control.
    '''</summary>
    Protected ErrorNameMessageLiteral As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''MailTextBox control.
    '''</summary>
    Protected MailTextBox As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ErrorMailMessageLiteral control.
    '''</summary>
    Protected ErrorMailMessageLiteral As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''ErrorMessageLiteral control.
    '''</summary>
    Protected ErrorMessageLiteral As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''OldPasswordTextBox control.
    '''</summary>
    Protected OldPasswordTextBox As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ErrorOldPasswordMessageLiteral control.
    '''</summary>
    Protected ErrorOldPasswordMessageLiteral As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''PasswordTextBox control.
    '''</summary>
    Protected PasswordTextBox As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ErrorPasswordMessageLiteral control.
    '''</summary>
    Protected ErrorPasswordMessageLiteral As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''RepeatPasswordTextBox control.
    '''</summary>
    Protected RepeatPasswordTextBox As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ErrorRepeatMessageLiteral control.
    '''</summary>
    Protected ErrorRepeatMessageLiteral As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''SaveButton control.
    '''</summary>
    Protected SaveButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Cancel control.
    '''</summary>
    Protected Cancel As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''footerTable control.
    '''</summary>
    Protected footerTable As Global.System.Web.UI.HtmlControls.HtmlTable

    '''<summary>
    '''mainForm control.
    '''</summary>
    Protected mainForm As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''mainBody control.
    '''</summary>
    Protected mainBody As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
