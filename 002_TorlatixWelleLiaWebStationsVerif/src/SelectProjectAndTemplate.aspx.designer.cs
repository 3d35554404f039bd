namespace Torlatix.WelleLia.WebStations.Verification {

	public partial class SelectProjectAndTemplate {
		protected global::System.Web.UI.HtmlControls.HtmlGenericControl mainBody;
		protected global::System.Web.UI.HtmlControls.HtmlForm mainForm;
		protected global::System.Web.UI.HtmlControls.HtmlGenericControl headerDiv;
		protected global::System.Web.UI.WebControls.Image Image1;
		protected global::System.Web.UI.WebControls.Literal OperatorNameLabel;
		protected global::System.Web.UI.WebControls.Image Image2;
		protected global::System.Web.UI.WebControls.HyperLink HyperLink1;
		protected global::System.Web.UI.WebControls.HyperLink HyperLink2;
		protected global::System.Web.UI.WebControls.Literal ErrorMessageLiteral;
		protected global::System.Web.UI.WebControls.DropDownList ProjectComboBox;
		protected global::System.Web.UI.WebControls.DropDownList BatchTypeComboBox;
		protected global::System.Web.UI.WebControls.DropDownList TemplateComboBox;
		protected global::System.Web.UI.WebControls.Button SelectButton;
		protected global::System.Web.UI.WebControls.Button RefreshButton;
	}
}
