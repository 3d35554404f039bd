namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class VerifyData
    {
        protected global::System.Web.UI.HtmlControls.HtmlGenericControl mainBody;
        protected global::System.Web.UI.HtmlControls.HtmlForm mainForm;
    }
}
