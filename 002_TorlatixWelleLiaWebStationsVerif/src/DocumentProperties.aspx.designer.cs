namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class DocumentPropertiesPage
	{
		protected global::System.Web.UI.WebControls.DropDownList documentPriorityList;
		protected global::System.Web.UI.WebControls.Literal documentDefinitionLabel;
		protected global::System.Web.UI.WebControls.Literal documentContainsLabel;
		protected global::System.Web.UI.WebControls.Literal documentTaskIdLabel;
		protected global::System.Web.UI.WebControls.Literal documentAssignedToLabel;
		protected global::System.Web.UI.WebControls.Literal documentIdLabel;
		protected global::System.Web.UI.WebControls.TextBox documentDescriptionTextBox;
		protected global::System.Web.UI.WebControls.Literal documentAssembledLabel;
		protected global::System.Web.UI.WebControls.Literal documentRecognizedLabel;
		protected global::System.Web.UI.WebControls.Literal documentVerifiedLabel;
		protected global::System.Web.UI.WebControls.Literal documentExportedLabel;
		protected global::System.Web.UI.WebControls.Literal symbolsRecognizedLabel;
		protected global::System.Web.UI.WebControls.Literal symbolsUncertainLabel;
		protected global::System.Web.UI.WebControls.Literal symbolsForVerificationLabel;
		protected global::System.Web.UI.WebControls.Label RegParamTabHeader;
		protected global::System.Web.UI.WebControls.GridView RegParametersTable;
		protected global::System.Web.UI.WebControls.Label ErrorSameParameterNameLabel;
		protected global::System.Web.UI.WebControls.Label RegParameterNamePromptLabel;
		protected global::System.Web.UI.WebControls.Button RegParameterDeleteButton;
		protected global::System.Web.UI.WebControls.TextBox RegParameterNameTextBox;
		protected global::System.Web.UI.WebControls.Button RegParameterAddButton;
		protected global::System.Web.UI.WebControls.Label AttachmentTabHeader;
		protected global::System.Web.UI.WebControls.GridView AttachmentTable;
		protected global::System.Web.UI.WebControls.Label ErrorSameAttachmentNameLabel;
		protected global::System.Web.UI.WebControls.Label AttachmentAddLabel;
		protected global::System.Web.UI.WebControls.Button AttachmentDeleteButton;
		protected global::System.Web.UI.WebControls.Label AttachmentNamePromptLabel;
		protected global::System.Web.UI.WebControls.TextBox AttachmentNameTextBox;
		protected global::System.Web.UI.WebControls.Label AttachmentPathPromptLabel;
		protected global::System.Web.UI.WebControls.FileUpload AttachmentUploader;
		protected global::System.Web.UI.WebControls.Button AttachmentUploadButton;
		protected global::System.Web.UI.WebControls.Button OkButton;
		protected global::System.Web.UI.WebControls.Button CancelButton;
		protected global::System.Web.UI.WebControls.ObjectDataSource CurrentAttachmentDataSource;
	}
}
