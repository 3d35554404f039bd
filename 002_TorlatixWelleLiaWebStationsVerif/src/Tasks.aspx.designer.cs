namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class Tasks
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

		protected global::System.Web.UI.WebControls.HyperLink QueueListLink;

		protected global::System.Web.UI.WebControls.Label TasksHeader;

		protected global::System.Web.UI.WebControls.Label QueueNameLabel;

		protected global::System.Web.UI.WebControls.LinkButton GetTaskButton;

		protected global::System.Web.UI.WebControls.GridView TaskTable;

		protected global::System.Web.UI.WebControls.ObjectDataSource CurrentTaskDataSource;

		protected global::System.Web.UI.WebControls.ObjectDataSource PostponedTaskDataSource;
	}
}
