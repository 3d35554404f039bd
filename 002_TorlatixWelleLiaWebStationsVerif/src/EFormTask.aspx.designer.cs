namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class EFormTask
	{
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
		protected global::System.Web.UI.HtmlControls.HtmlGenericControl Loader;
		protected global::System.Web.UI.WebControls.Label WaitingLabel;
		protected global::System.Web.UI.HtmlControls.HtmlGenericControl CurrentDefinition;
		protected global::System.Web.UI.WebControls.Literal CurrentDefinitionLabel;
		protected global::System.Web.UI.WebControls.Button ChangeButton;
		protected global::System.Web.UI.WebControls.Button GetTaskButton;
		protected global::System.Web.UI.WebControls.Button CreateTaskButton;
		protected global::System.Web.UI.WebControls.Button CancelTaskButton;
	}
}
