namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class ChangePriority
	{
		protected global::System.Web.UI.WebControls.ListBox PriorityList;
	}
}
