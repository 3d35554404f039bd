namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class Verify
	{
		protected global::System.Web.UI.HtmlControls.HtmlGenericControl mainBody;
		protected global::System.Web.UI.HtmlControls.HtmlForm mainForm;
	}
}
