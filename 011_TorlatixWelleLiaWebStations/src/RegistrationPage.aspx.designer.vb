Option Strict On
Option Explicit On

Partial Public Class RegistrationPage

  '''<summary>
  '''Image1 control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected Image1 As Global.System.Web.UI.WebControls.Image

  '''<summary>
  '''headerImage control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected headerImage As Global.System.Web.UI.HtmlControls.HtmlGenericControl

  '''<summary>
  '''ErrorMessageLiteral control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected ErrorMessageLiteral As Global.System.Web.UI.WebControls.Literal

  '''<summary>
  '''NameTextBox control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected NameTextBox As Global.System.Web.UI.WebControls.TextBox

  '''<summary>
  '''ErrorNameMessageLiteral control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected ErrorNameMessageLiteral As Global.System.Web.UI.WebControls.Literal

  '''<summary>
  '''LoginTextBox control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected LoginTextBox As Global.System.Web.UI.WebControls.TextBox

  '''<summary>
  '''ErrorLoginMessageLiteral control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected ErrorLoginMessageLiteral As Global.System.Web.UI.WebControls.Literal

  '''<summary>
  '''MailTextBox control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected MailTextBox As Global.System.Web.UI.WebControls.TextBox

  '''<summary>
  '''ErrorMailMessageLiteral control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected ErrorMailMessageLiteral As Global.System.Web.UI.WebControls.Literal

  '''<summary>
  '''PasswordTextBox control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected PasswordTextBox As Global.System.Web.UI.WebControls.TextBox

  '''<summary>
  '''ErrorPasswordMessageLiteral control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected ErrorPasswordMessageLiteral As Global.System.Web.UI.WebControls.Literal

  '''<summary>
  '''RepeatPasswordTextBox control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected RepeatPasswordTextBox As Global.System.Web.UI.WebControls.TextBox

  '''<summary>
  '''ErrorRepeatMessageLiteral control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected ErrorRepeatMessageLiteral As Global.System.Web.UI.WebControls.Literal

  '''<summary>
  '''RegistrationButton control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected RegistrationButton As Global.System.Web.UI.WebControls.Button

  '''<summary>
  '''CancelButton control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected CancelButton As Global.System.Web.UI.WebControls.Button

  '''<summary>
  '''footerDiv control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected footerDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

  '''<summary>
  '''mainForm control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected mainForm As Global.System.Web.UI.HtmlControls.HtmlForm

  '''<summary>
  '''mainBody control.
  '''</summary>
  '''<remarks>
  '''Auto-generated field.
  '''To modify move field declaration from designer file to code-behind file.
  '''</remarks>
  Protected mainBody As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
