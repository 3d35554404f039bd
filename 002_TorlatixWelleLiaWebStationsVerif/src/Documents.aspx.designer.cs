namespace Torlatix.WelleLia.WebStations.Verification {

	public partial class Documents {
		protected global::System.Web.UI.HtmlControls.HtmlGenericControl mainBody;
		protected global::System.Web.UI.HtmlControls.HtmlForm mainForm;
		protected global::System.Web.UI.HtmlControls.HtmlGenericControl headerDiv;
		protected global::System.Web.UI.WebControls.Image Image1;
		protected global::System.Web.UI.WebControls.Literal ProjectLabel;
		protected global::System.Web.UI.WebControls.Literal OperatorNameLabel;
		protected global::System.Web.UI.WebControls.Image Image2;
		protected global::System.Web.UI.WebControls.HyperLink SelectProjectLink;
		protected global::System.Web.UI.WebControls.HyperLink HyperLink1;
		protected global::System.Web.UI.WebControls.HyperLink HyperLink2;
		protected global::System.Web.UI.WebControls.HyperLink BatchesPageLink;
		protected global::System.Web.UI.WebControls.Label BatchNameLabel;
		protected global::System.Web.UI.WebControls.LinkButton PropertiesButton;
		protected global::System.Web.UI.HtmlControls.HtmlTableCell PrioritySeparator1;
		protected global::System.Web.UI.HtmlControls.HtmlTableCell PrioritySeparator2;
		protected global::System.Web.UI.WebControls.LinkButton PriorityButton;
		protected global::System.Web.UI.WebControls.LinkButton ExceptionsButton;
		protected global::System.Web.UI.HtmlControls.HtmlTableCell StageSeparator1;
		protected global::System.Web.UI.HtmlControls.HtmlTableCell StageSeparator2;
		protected global::System.Web.UI.WebControls.LinkButton StageButton;
		protected global::System.Web.UI.HtmlControls.HtmlTableCell DeleteSeparator1;
		protected global::System.Web.UI.HtmlControls.HtmlTableCell DeleteSeparator2;
		protected global::System.Web.UI.WebControls.LinkButton DeleteButton;
		protected global::System.Web.UI.WebControls.GridView DocumentTable;
		protected global::System.Web.UI.WebControls.LinkButton RefreshButton;
		protected global::System.Web.UI.WebControls.ObjectDataSource CurrentDocumentDataSource;
	}
}
