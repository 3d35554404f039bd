namespace Torlatix.WelleLia.WebStations.Verification {

	public partial class SendToExceptions {
		protected global::System.Web.UI.WebControls.TextBox CommentTextBox;
		protected global::System.Web.UI.WebControls.Button OkButton;
	}
}
