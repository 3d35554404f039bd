/*
 * Collects report parameters from a project selector, a date interval selector and a client
 * identifier selector, and hands them to listeners when the show-report button is clicked. The
 * generated subclass fills the child-control fields while it builds the control tree in
 * FrameworkInitialize, so the forwarding properties and the click handler work only after that
 * point. A project change is copied into the client identifier selector. A click packs the current
 * selector values into one DocumentsReportParameters object and passes it through the ShowReport
 * event.
 */
using System;
using System.Web;
using System.Web.Profile;
using System.Web.UI;

public class DocumentsReportsParametersUI : System.Web.UI.UserControl
{
    protected System.Web.UI.WebControls.Label lblProject;
    protected ASP.projectselector_ascx projectSelector;
    protected ASP.dateintervalselector_ascx DateIntervalSelector;
    protected ASP.clientidentifierselectorajax_ascx ClientIdentifierSelector;
    protected System.Web.UI.WebControls.Button btnShowReport;

    protected void Page_Load(object sender, EventArgs e) {

    }

    #region ShowReport
    
    public delegate void ShowDocumentsReportEventHandler(object sender, DocumentsReportParameters newVal);

    /// <summary>
    /// Forwards straight to ClientIdentifierSelector, so it keeps no state of its own and throws if
    /// used before that child control exists.
    /// </summary>
    public bool IsBatchTypeDetailsSelector
    {
        set
        {
            ClientIdentifierSelector.IsBatchTypeDetailsSelector = value;
        }
        get 
        {
            return ClientIdentifierSelector.IsBatchTypeDetailsSelector;
        }
    }

    public bool IsLoadAllItemsItemInList
    {
        set
        {
            ClientIdentifierSelector.IsLoadAllItemsItemInList = value;
        }
        get 
        {
            return ClientIdentifierSelector.IsLoadAllItemsItemInList;
        }
    }

    public event ShowDocumentsReportEventHandler ShowReport;

    protected void btnShowReport_Click(object sender, EventArgs e)
    {
        // Validate runs before IsValid is read. The parameters are built only when validation
        // passes and at least one handler is attached, so a click with no subscribers does
        // nothing.
        Page.Validate();
        if (Page.IsValid)
        {
            if (ShowReport != null)
            {
                DocumentsReportParameters newVal = new DocumentsReportParameters(
                    DateIntervalSelector.DateFrom,
                    DateIntervalSelector.DateTo,
                    ClientIdentifierSelector.SourceImagePath,
                    ClientIdentifierSelector.SourceImagePathName,
                    ClientIdentifierSelector.BatchTypeId,
                    ClientIdentifierSelector.BatchTypeName,
                    ClientIdentifierSelector.BatchParameterName,
                    ClientIdentifierSelector.BatchParameterValue,
                    ClientIdentifierSelector.BatchParameterValueName,
                    ClientIdentifierSelector.IsBatchTypeDetails,
                    ClientIdentifierSelector.IsDocumentTypeDetails, projectSelector.ProjectId, projectSelector.ProjectName);
                ShowReport(this, newVal);
            }
        }
    }
    #endregion

    protected void projectSelector_Change(object sender, int projectId)
    {
        ClientIdentifierSelector.ProjectId = projectId;
    }

    protected DefaultProfile Profile
    {
        get
        {
            return (DefaultProfile)this.Context.Profile;
        }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return (ASP.global_asax)this.Context.ApplicationInstance;
        }
    }
}
