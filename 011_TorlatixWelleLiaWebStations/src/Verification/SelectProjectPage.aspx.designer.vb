Option Strict On
Option Explicit On


Namespace Verification
Partial Public Class SelectProjectPage

    '''<summary>
    '''Control headerImage.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected headerImage As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''Control RoleTitle.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected RoleTitle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control operatorNameLabel.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected operatorNameLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control switchUserButton.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected switchUserButton As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''Control headerTable.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected headerTable As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''Control Label1.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control languageCombo.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected languageCombo As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control Label2.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control pluginCombo.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected pluginCombo As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control PluginDiv.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected PluginDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control promptLabel.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected promptLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control updateProjectsButton.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected updateProjectsButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Control projectListDiv.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected projectListDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control footerDiv.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected footerDiv As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''Control mainForm.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected mainForm As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Control mainBody.
    '''</summary>
    '''<remarks>
    '''Automatically generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected mainBody As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Property Profile.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Property ApplicationInstance.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
End Namespace
