/*
 * Declares protected control fields as partial halves of several page, user-control and
 * master-page classes, so code in the other halves can reach those controls by name. When the
 * control tree is built, ASP.NET assigns each field the control whose ID equals the field name.
 */
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;

// Control fields of pages and controls whose view builds them through helper methods of the
// compiled classes, and of the views written for pages
// that had none (Notifications, Project.master, EventLog.aspx, CorrectorGeneralReport).

public partial class CustomReportPage
{
    /// <summary>
    /// Each field name must equal its control's ID exactly, case included. A field renamed on one
    /// side only gets no control and stays null.
    /// </summary>
    protected Label lblNameValue;
    protected Label lblTypeReport;
    protected Label lblTypeReportValue;
    protected Label lblDescriptionValue;
    protected Label lblXMLReportFile;
    protected Label lblXMLReportFileValue;
    protected Label lblCrystalReportFileName;
    protected Label lblCrystalReportFileNameValue;
    protected Label lblErrorPrompt;
    protected Label lblErrorValue;
}

public partial class MonitoringBatches
{
    protected Button btnSave;
    protected Button btnPrintVersion;
    protected Button btnDelete;
}

public partial class RoundedHeader
{
    protected Label lblHeaderText;
}

public partial class Notifications
{
    protected CheckBox chkBoxErrors;
    protected CheckBox chkBoxNewPermRequest;
    protected CheckBox chkBoxLicenseNotification;
    protected CheckBox chkBoxLicenseDaysNotification;
    protected CheckBox chkSMTPUseSSL;
    protected Panel pnlErrorsNotification;
    protected Panel pnlNewPermRequestNotification;
    protected Panel pnlLicensePercentNotification;
    protected Panel pnlLicenseDaysNotification;
    /// <summary>
    /// These fields are typed as the compiled user-control classes in the ASP namespace, so that
    /// control's own members are reachable without a cast. The control placed under each ID must be
    /// of that class.
    /// </summary>
    protected ASP.simpleprincipalusersselector_ascx ErrorsNotifUsersList;
    protected ASP.simpleprincipalusersselector_ascx NewPermRequestNotifUsersList;
    protected ASP.simpleprincipalusersselector_ascx LicensePercentNotifUsersList;
    protected ASP.simpleprincipalusersselector_ascx LicenseDaysNotifUsersList;
    protected HiddenField hiddNewPermRequestNotificationBody;
    protected HiddenField hiddLicensePercentNotificationBody;
    protected HiddenField hiddLicenseDaysNotificationBody;
    protected Literal litNewPermRequestNotificationBody;
    protected Literal litLicensePercentNotificationBody;
    protected Literal litLicenseDaysNotificationBody;
    protected TextBox txtNewPermRequestNotificationSubject;
    protected TextBox txtNewPermRequestNotificationBody;
    protected TextBox txtLicensePercentNotificationSubject;
    protected TextBox txtLicensePercentNotificationBody;
    protected TextBox txtLicenseDaysNotificationSubject;
    protected TextBox txtLicenseDaysNotificationBody;
    protected TextBox txtPagesPercent;
    protected TextBox txtDaysCount;
    protected TextBox txtSmtpServer;
    protected TextBox txtSMTPPort;
    protected TextBox txtSMTPLogin;
    protected TextBox txtSMTPPassword;
    protected TextBox txtSMTPPasswordRepeat;
    protected CustomValidator cvPassword;
}

public partial class Project
{
    protected Label lblProjects;
    protected DropDownList projectsList;
    protected Label lblRefreshTime;
    protected HyperLink hlPermissionRequest;
    /// <summary>
    /// A MultiView shows at most one of its View children at a time, chosen through ActiveViewIndex
    /// or SetActiveView.
    /// </summary>
    protected MultiView contentViews;
}

public partial class MonitoringEventLog
{
    protected ObjectDataSource eventsSource;
    protected GridView eventsView;
    protected Button btnDeleteAll;
    /// <summary>
    /// MonitoringEventLog and CorrectorGeneralReport are separate classes, so each page binds its
    /// own header instance under the same field name.
    /// </summary>
    protected ASP.tableheader_ascx tableHeader;
}

public partial class CorrectorGeneralReport
{
    protected SqlDataSource correctorsSource;
    protected GridView correctorsView;
    protected ASP.tableheader_ascx tableHeader;
}
