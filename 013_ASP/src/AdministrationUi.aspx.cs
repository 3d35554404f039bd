/*
 * Edits or creates a saved filter whose type and id come from the filtered page that posted here,
 * or from session values stored by SaveCurrentSettings. On the first request it decides where
 * those values come from, and it redirects to Summary.aspx if there is neither a previous page nor
 * a saved-settings flag. Filter type, filter id and return URL live in ViewState so that they
 * survive postbacks. The user control that matches the filter type is loaded on every request.
 * Save, Apply, Delete and Cancel all finish by redirecting back to the filtered page.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public partial class FilterSettingsPage : BasePage, IFilterSettingsPage
{
	/// <summary>
	/// Backing delegate for SaveFilter; it stays null until a handler subscribes, which
	/// raiseSaveFilterEvent checks.
	/// </summary>
	private SaveFilterEventHandler _SaveFilter;

	protected Label lblHeader;
	protected ASP.roundedheader_ascx roundedHeader;
	protected Label Label1;
	protected TextBox txtFilterName;
	protected RequiredFieldValidator filterNameValidator;
	protected CustomValidator uniqueNameValidator;
	protected PlaceHolder placeHolder;
	protected Button btnSave;
	protected Button btnDelete;
	protected Button btnCancel;
	protected Button btnApply;

	public event SaveFilterEventHandler SaveFilter
	{
		add { _SaveFilter += value; }
		remove { _SaveFilter -= value; }
	}

	public int FilterId
	{
		get
		{
			// The value is kept in ViewState, so a page that never set it reads
			// Constants.FilterId.Invalid.
			Object obj = this.ViewState["FilterId"];
			if (obj != null)
				return (int) obj;
			return Constants.FilterId.Invalid;
		}
		set { this.ViewState["FilterId"] = value; }
	}

	/// <summary>
	/// Stores the page state in session for restoreCurrentSettings, which runs on a later request
	/// that has no PreviousPage.
	/// </summary>
	public void SaveCurrentSettings()
	{
		Session["FilterSettingsFilterType"] = currentFilterType;
		Session["FilterSettingsFilterId"] = FilterId;
		Session["FilterSettingsFilteredPageUrl"] = filteredPageUrl;
		Configuration.IsFilterSettingsPageSaved = true;
	}

	protected void Page_Load(object sender, EventArgs e)
	{
		if (!IsPostBack)
		{
			if (Page.PreviousPage == null)
			{
				if (Configuration.IsFilterSettingsPageSaved)
					restoreCurrentSettings();
				else
					Response.Redirect("Summary.aspx");
			}
			else
			{
				// The previous page's master must implement IFilteredPage to supply the filter
				// type, the filter id being edited and the URL to return to.
				IFilteredPage currFilteredPage = Page.PreviousPage.Master as IFilteredPage;
				Utility.Assert(currFilteredPage != null, "MSG_ERR_INVALID_PREVIOUS_PAGE_FOR_FILTER_SETTINGS");
				currentFilterType = currFilteredPage.FilterType;
				FilterId = currFilteredPage.EditingFilterId;
				filteredPageUrl = Page.PreviousPage.Request.RawUrl;
			}
			initControls();
		}

		// A dynamically loaded control is not kept between requests, so it is re-added on
		// postbacks too; on the first request this runs after currentFilterType has been set
		// above.
		Control filterSettingsControl = LoadControl(getFilterControlUrl());
		placeHolder.Controls.Add(filterSettingsControl);
	}

	protected void Save(object sender, EventArgs e)
	{
		// Both validators are run before Page.IsValid is read.
		filterNameValidator.Validate();
		uniqueNameValidator.Validate();

		if (!Page.IsValid)
			return;

		string filterName = txtFilterName.Text.Trim();
		// Any of these three ids means no stored filter exists yet, so a new row is added and its
		// returned id replaces FilterId before the event is raised.
		if (FilterId == Constants.FilterId.New
			 || FilterId == Constants.FilterId.Null
			 || FilterId == Constants.FilterId.Invalid)
		{
			FilterId = SqlDBManager.AddFilter(
				Configuration.CurrentConnectionString, Configuration.CurrentProjectId,
				Configuration.CurrentUserId, currentFilterType, filterName);
		}
		else
		{
			SqlDBManager.UpdateFilter(Configuration.CurrentConnectionString, FilterId, filterName);
		}

		raiseSaveFilterEvent(false);
		// A permanent save clears the temporary-filter flag only if that flag belongs to this
		// filter type.
		setTemporaryFilterUsing(false);
		Configuration.SetCurrentFilterId(currentFilterType, FilterId);
		Response.Redirect(filteredPageUrl);
	}

	protected void Delete(object sender, EventArgs e)
	{
		// Deletion goes ahead for any id other than New and Null.
		if (FilterId == Constants.FilterId.New || FilterId == Constants.FilterId.Null)
			return;
		SqlDBManager.DeleteFilter(Configuration.CurrentConnectionString, FilterId);
		Response.Redirect(filteredPageUrl);
	}

	protected void Apply(object sender, EventArgs e)
	{
		if (!Page.IsValid)
			return;

		raiseSaveFilterEvent(true);
		setTemporaryFilterUsing(true);
		Response.Redirect(filteredPageUrl);
	}

	protected void Cancel(object sender, EventArgs e)
	{
		Response.Redirect(filteredPageUrl);
	}

	protected void UniqueNameValidate(object source, ServerValidateEventArgs args)
	{
		string filterName = args.Value.Trim();

		int currentProjectId;
		// Error-log and event-log filters are looked up with project id -1 rather than the current
		// project.
		if (currentFilterType == SqlDBManager.FilterType.ErrorLog ||
			 currentFilterType == SqlDBManager.FilterType.EventLog)
			currentProjectId = -1;
		else
			currentProjectId = Configuration.CurrentProjectId;

		int found = SqlDBManager.GetFilter(
			Configuration.CurrentConnectionString,
			currentProjectId, 
			Configuration.CurrentUserId, 
			currentFilterType,
			filterName);

		// A result of -1 means no filter has this name. Otherwise the name passes only if it
		// belongs to the filter being edited: editing filter 7 and finding 7 is valid, while
		// finding 9 is not.
		args.IsValid = (found == -1) ? true : FilterId == found;
	}

	private void initControls()
	{
		string filterName = SqlDBManager.GetFilterName(Configuration.CurrentConnectionString, FilterId);
		txtFilterName.Text = filterName;
		lblHeader.Text = HttpUtility.HtmlEncode(getHeaderText(filterName));

		// The delete button is enabled only for a stored filter; for the others there is nothing
		// to delete.
		if (FilterId == Constants.FilterId.New
			 || FilterId == Constants.FilterId.Null
			 || FilterId == Constants.FilterId.Invalid)
		{
			btnDelete.Enabled = false;
		}
		else
		{
			btnDelete.Enabled = true;
			string delConfirmMessage = string.Format(
				ResourceHelper.LoadFilterResString("MSG_DELETE_FILTER_CONFIRM"), filterName);
			// The message passes through string.Format and JavaScriptStringEncode before being placed
			// inside a single-quoted confirm() call.
			string delConfirmScript = string.Format("if(!confirm('{0}')) return false;", HttpUtility.JavaScriptStringEncode(delConfirmMessage));
			btnDelete.Attributes.Add("OnClick", delConfirmScript);
		}
	}

	private void restoreCurrentSettings()
	{
		// These casts need the three session entries written by SaveCurrentSettings. Clearing the
		// flag and the entries afterwards makes the restore happen only once.
		currentFilterType = (SqlDBManager.FilterType) Session["FilterSettingsFilterType"];
		FilterId = (int) Session["FilterSettingsFilterId"];
		filteredPageUrl = (String) Session["FilterSettingsFilteredPageUrl"];
		Configuration.IsFilterSettingsPageSaved = false;

		Session["FilterSettingsFilterType"] = null;
		Session["FilterSettingsFilterId"] = null;
		Session["FilterSettingsFilteredPageUrl"] = null;
	}

	private string getHeaderText(string filterName)
	{
		if (FilterId == Constants.FilterId.New)
			return ResourceHelper.LoadFilterResString("MSG_HEADER_NEW_FILTER_CREATION");
		// Invalid and every other id fall through to the header that includes the filter name.
		if (FilterId == Constants.FilterId.Null)
			return ResourceHelper.LoadFilterResString("MSG_HEADER_FILTER_EDITING");
		return string.Format(ResourceHelper.LoadFilterResString("MSG_HEADER_NAMED_FILTER_EDITING"), filterName);
	}

	private void setTemporaryFilterUsing(bool isTemp)
	{
		// With isTemp true, the flag is set and this type is recorded. With isTemp false, the flag
		// is cleared only when the recorded type is this one, so a temporary filter of another
		// type stays in use.
		if (isTemp || Configuration.TemporaryFilterType == currentFilterType)
			Configuration.IsTemporaryFilterUsed = isTemp;
		if (isTemp)
			Configuration.TemporaryFilterType = currentFilterType;
	}

	private SqlDBManager.FilterType currentFilterType
	{
		get
		{
			object obj = this.ViewState["FilterType"];
			if (obj != null)
				return (SqlDBManager.FilterType)obj;
			return SqlDBManager.FilterType.None;
		}
		set { this.ViewState["FilterType"] = value; }
	}

	private string filteredPageUrl
	{
		get
		{
			object obj = this.ViewState["FilteredPageUrl"];
			if (obj != null)
				return (string)obj;
			// Used as the redirect target when no URL was stored.
			return "Summary.aspx";
		}
		set { this.ViewState["FilteredPageUrl"] = value; }
	}

	private void raiseSaveFilterEvent(bool isTemporary)
	{
		if (_SaveFilter != null)
		{
			SaveFilterEventArgs e = new SaveFilterEventArgs(FilterId, isTemporary);
			_SaveFilter(this, e);
		}
	}

	/// <summary>
	/// Maps the filter type to the user control to load. A type with no case, including the default
	/// None, hits the assert and yields an empty string.
	/// </summary>
	private string getFilterControlUrl()
	{
		switch (currentFilterType)
		{
			case SqlDBManager.FilterType.Batch:
				return "BatchFilter.ascx";
			case SqlDBManager.FilterType.Task:
				return "TaskFilter.ascx";
			case SqlDBManager.FilterType.Session:
				return "SessionFilter.ascx";
			case SqlDBManager.FilterType.VerificationBatch:
			case SqlDBManager.FilterType.CorrectionBatch:
				return "VerifCorrectFilter.ascx";
			case SqlDBManager.FilterType.EventLog:
				return "EventFilter.ascx";
			case SqlDBManager.FilterType.TodayWorking:
			case SqlDBManager.FilterType.AnyDateWorking:
            case  SqlDBManager.FilterType.UserExplorer:
				return "PeriodFilter.ascx";
			case SqlDBManager.FilterType.ErrorLog:
				return "ErrorsFilter.ascx";
			case SqlDBManager.FilterType.FullVerificationBatch:
			case SqlDBManager.FilterType.FullCorrectionBatch:
				return "FullScannersFilter.ascx";
			case SqlDBManager.FilterType.SLABatches:
				return "SLABatchesFilter.ascx";
			default:
				Utility.Assert(false, "MSG_ERR_INVALID_FILTER_TYPE");
				break;
		}

		return string.Empty;
	}
}
