Partial Public Class ScanningWithoutPlugin

    '''<summary>
    '''ProjectLabel control.
    '''</summary>
    Protected ProjectLabel As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''OperatorNameLabel control.
    '''</summary>
    Protected OperatorNameLabel As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''HyperLink2 control.
    '''</summary>
    Protected HyperLink2 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''SelectProjectLink control.
    '''</summary>
    Protected SelectProjectLink As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''headerDiv control.
    '''</summary>
    Protected headerDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''toBatchList control.
    '''</summary>
    Protected toBatchList As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''switchPluginButton control.
    '''</summary>
    Protected switchPluginButton As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''pluginDiv control.
    '''</summary>
    Protected pluginDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''NewBatchLabel control.
    '''</summary>
    Protected NewBatchLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''batchTypeList control.
    '''</summary>
    Protected batchTypeList As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''CreateButton control.
    '''</summary>
    Protected CreateButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''batchLostError control.
    '''</summary>
    Protected batchLostError As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''createDiv control.
    '''</summary>
    Protected createDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''BatchNameLabel control.
    '''</summary>
    Protected BatchNameLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''BatchNameTextBox control.
    '''</summary>
    Protected BatchNameTextBox As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LoadImagesLabel control.
    '''</summary>
    Protected LoadImagesLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ImageUploader control.
    '''</summary>
    Protected ImageUploader As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''ImageUploadButton control.
    '''</summary>
    Protected ImageUploadButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ErrorLoadingImageLabel control.
    '''</summary>
    Protected ErrorLoadingImageLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ImageTabHeader control.
    '''</summary>
    Protected ImageTabHeader As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ImageTable control.
    '''</summary>
    Protected ImageTable As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''ImageDeleteButton control.
    '''</summary>
    Protected ImageDeleteButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''RegParamTabHeader control.
    '''</summary>
    Protected RegParamTabHeader As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''RegParametersTable control.
    '''</summary>
    Protected RegParametersTable As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''RegParameterDeleteButton control.
    '''</summary>
    Protected RegParameterDeleteButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ErrorSameParameterNameLabel control.
    '''</summary>
    Protected ErrorSameParameterNameLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NewParameterLabel control.
    '''</summary>
    Protected NewParameterLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''RegParameterNameTextBox control.
    '''</summary>
    Protected RegParameterNameTextBox As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NewRegParameterAddButton control.
    '''</summary>
    Protected NewRegParameterAddButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''AvailibleDefinitionsList control.
    '''</summary>
    Protected AvailibleDefinitionsList As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''AvailibleDefinitionAddButton control.
    '''</summary>
    Protected AvailibleDefinitionAddButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''EmptyRequiredParameterLabel control.
    '''</summary>
    Protected EmptyRequiredParameterLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''SendButton control.
    '''</summary>
    Protected SendButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ApplyButton control.
    '''</summary>
    Protected ApplyButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''DeleteButton control.
    '''</summary>
    Protected DeleteButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label1 control.
    '''</summary>
    Protected Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label2 control.
    '''</summary>
    Protected Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''BatchPriorityList control.
    '''</summary>
    Protected BatchPriorityList As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Label3 control.
    '''</summary>
    Protected Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''BatchDescriptionTextBox control.
    '''</summary>
    Protected BatchDescriptionTextBox As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label4 control.
    '''</summary>
    Protected Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''BatchTypeLabel control.
    '''</summary>
    Protected BatchTypeLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label5 control.
    '''</summary>
    Protected Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''BatchIdLabel control.
    '''</summary>
    Protected BatchIdLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label6 control.
    '''</summary>
    Protected Label6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''BatchCreatedLabel control.
    '''</summary>
    Protected BatchCreatedLabel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''batchDiv control.
    '''</summary>
    Protected batchDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''mainForm control.
    '''</summary>
    Protected mainForm As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''mainBody control.
    '''</summary>
    Protected mainBody As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected Shadows ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
