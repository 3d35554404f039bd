namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class RecentCommentsDialog
    {
        protected global::System.Web.UI.WebControls.ListBox CommentListBox;

        protected global::System.Web.UI.WebControls.Button DeleteButton;

        protected global::System.Web.UI.WebControls.Button OkButton;

        protected global::System.Web.UI.WebControls.Button Button1;
    }
}
