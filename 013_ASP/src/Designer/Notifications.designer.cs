using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of Notifications from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class Notifications
{
    protected global::System.Web.UI.WebControls.CustomValidator ErrorsNotifUsersListValidator;
    protected global::System.Web.UI.WebControls.CustomValidator LicenseDaysNotifUsersListValidator;
    protected global::System.Web.UI.WebControls.CustomValidator LicensePercentNotifUsersListValidator;
    protected global::System.Web.UI.WebControls.CustomValidator NewPermRequestNotifUsersListValidator;
    protected global::System.Web.UI.WebControls.Button btnCancel;
    protected global::System.Web.UI.WebControls.Button btnCancelMailSettings;
    protected global::System.Web.UI.WebControls.Button btnStore;
    protected global::System.Web.UI.WebControls.Button btnStoreMailSettings;
    protected global::System.Web.UI.WebControls.CompareValidator cmpPassword;
    protected global::System.Web.UI.WebControls.Content dataContent;
    protected global::System.Web.UI.WebControls.Label lblHeader;
    protected global::System.Web.UI.WebControls.Label lblLicenseDaysAdditional;
    protected global::System.Web.UI.WebControls.Label lblLicenseDaysBody;
    protected global::System.Web.UI.WebControls.Label lblLicenseDaysSubject;
    protected global::System.Web.UI.WebControls.Label lblLicensePercentAdditional;
    protected global::System.Web.UI.WebControls.Label lblLicensePercentBody;
    protected global::System.Web.UI.WebControls.Label lblLicensePercentSubject;
    protected global::System.Web.UI.WebControls.Label lblMailSettings;
    protected global::System.Web.UI.WebControls.Label lblNewPermRequestAdditional;
    protected global::System.Web.UI.WebControls.Label lblNewPermRequestBody;
    protected global::System.Web.UI.WebControls.Label lblNewPermRequestSubject;
    protected global::System.Web.UI.WebControls.Label lblSmtpLogin;
    protected global::System.Web.UI.WebControls.Label lblSmtpPassword;
    protected global::System.Web.UI.WebControls.Label lblSmtpPasswordRepeat;
    protected global::System.Web.UI.WebControls.Label lblSmtpPort;
    protected global::System.Web.UI.WebControls.Label lblSmtpServer;
    protected global::AjaxControlToolkit.ToolkitScriptManager mainScriptManager;
    protected global::System.Web.UI.WebControls.CustomValidator txtDaysCountValidator;
    protected global::System.Web.UI.WebControls.CustomValidator txtPagesPercentValidator;
}
