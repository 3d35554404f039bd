using System;
using Microsoft.VisualBasic;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

public partial class FilteredPage : MasterPage, IFilteredPage
{
	/// <summary>
	/// List positions: index 0 always holds the "Without filter" item (-1); index 1 holds the
	/// "Temporary filter" item (0) only when it was added by fillFiltersList.
	/// </summary>
	private const int HideIndex = 0;
	private const int ShowIndex = 1;

	public event ApplyFilterEventHandler ApplyFilter;
	public event FilterSelectedEventHandler FilterSelected;
	public void DeleteFilter(int filterId)
	{
		SqlDBManager.DeleteFilter(Configuration.CurrentConnectionString, filterId);

		// Remove the item from the list
		ListItem itemToRemove = filtersList.Items.FindByValue(filterId.ToString());
		if (itemToRemove != null)
		{
			filtersList.Items.Remove(itemToRemove);
		}

		// See if the current filter was deleted
		int currentFilterId = Configuration.GetCurrentFilterId(FilterType);
		// When the deleted filter was the current one, the stored choice falls back to -1 so the
		// grid is not left on a filter that no longer exists.
		if (filterId == currentFilterId)
		{
			//if current filter was deleted we use the 'Without filter' filter
			Configuration.SetCurrentFilterId(FilterType, -1);
			filtersList.SelectedValue = Convert.ToString(-1);
			// Update grid view
			raiseApplyFilterEvent(-1);
		}
		else
		{
			//Current filter was not deleted
			filtersList.SelectedValue = currentFilterId.ToString();
		}

		//raise FilterSelected event that filer changed
		raiseFilterSelectedEvent(Convert.ToInt32(filtersList.SelectedValue));
	}
	public SqlDBManager.FilterType FilterType
	{
		get
		{
			if (this.ViewState["FilterType"] != null)
			{
				return (SqlDBManager.FilterType)this.ViewState["FilterType"];
			}
			else
			{
				return SqlDBManager.FilterType.None;
			}
		}

		set
		{
			this.ViewState["FilterType"] = value;
		}
	}

	protected void Page_Load(object sender, System.EventArgs e)
	{
		if (!IsPostBack)
		{
			// Initialize controls
			int currentFilterId = getCurrentFilterId();
			fillFiltersList(currentFilterId);
			filtersList.SelectedValue = currentFilterId.ToString();
			initDeleteButton(currentFilterId);
			showFilterDescription(currentFilterId);
		}
	}

	protected void SwitchView(object sender, System.EventArgs e)
	{
		// Cleared before the transfer so that FilterSettings.aspx edits the selected filter and
		// not a new one.
		isNewFilterSelected = false;
		Server.Transfer("FilterSettings.aspx");
	}

	protected void SelectedIndexChanged(object sender, System.EventArgs e)
	{
		// The new choice is stored first so that handlers of the events raised below already see
		// it as the current filter.
		Configuration.SetCurrentFilterId(FilterType, FilterId);

		// If the "Temporary Filter" item is in the list then remove it
		if (filtersList.Items[ShowIndex].Value == Convert.ToString(0))
		{
			filtersList.Items.Remove(filtersList.Items[ShowIndex]);
			Configuration.IsTemporaryFilterUsed = false;
		}
		// Update grid
		// raise ApplyFilter event
		raiseApplyFilterEvent(this.FilterId);
		// raise FilterSelected event
		raiseFilterSelectedEvent(this.FilterId);
		// Update delete button
		initDeleteButton(FilterId);
		// Show filter description
		showFilterDescription(FilterId);
	}

	protected void New(object sender, System.EventArgs e)
	{
		isNewFilterSelected = true;
		Server.Transfer("FilterSettings.aspx");
	}

	protected void Delete(object sender, System.EventArgs e)
	{
		// -1 ("Without filter") and 0 (temporary filter) are not stored filters, so there is
		// nothing to delete.
		if (this.FilterId == -1 || this.FilterId == 0)
		{
			return;
		}

		this.DeleteFilter(this.FilterId);

		// FilterId now reads the selection set by DeleteFilter, so the button and description
		// follow the filter that remains selected.
		initDeleteButton(this.FilterId);
		showFilterDescription(this.FilterId);
	}

	public int FilterId
	{
		get
		{
			return Convert.ToInt32(filtersList.SelectedValue);
		}
	}

	public int EditingFilterId
	{
		get
		{
			if (isNewFilterSelected == false)
			{
				return FilterId;
			}
			else
			{
				// New filter instance of Filter class must be created
				const int newFilterId = -2;
				return newFilterId;
			}
		}
	}

	private void initDeleteButton(int filterId)
	{
		// Filters -1 and 0 cannot be deleted, so the button is enabled only for stored filters.
		btnDelete.Enabled = filterId != 0 && filterId != -1;
		if (btnDelete.Enabled)
		{
			// The name is encoded as a script string before it is placed in the confirm script.
			string filterName = HttpUtility.JavaScriptStringEncode(filtersList.SelectedItem.Text);
			string messageString = string.Format(ResourceHelper.LoadFilterResString("MSG_DELETE_FILTER_CONFIRM"), filterName);
			string script = string.Format("if(!confirm('{0}')) return false;", messageString);
			btnDelete.Attributes.Add("OnClick", script);
		}
	}

	private void showFilterDescription(int filterId)
	{
		bool isTemporary = filterId == 0;
		lblFilterDescription.Text = HttpUtility.HtmlEncode(new FilterHelper(filterId, isTemporary, FilterType).GetFilterDescription());
	}

	private int getCurrentFilterId()
	{
		// The temporary filter is shown only when it was built for this same filter type.
		if ((Configuration.TemporaryFilterType == FilterType) && (Configuration.IsTemporaryFilterUsed))
		{
			// The temporary filter is being viewed.
			return 0;
		}
		return Configuration.GetCurrentFilterId(FilterType);
	}

	private void fillFiltersList(int currentFilterId)
	{
		filtersList.Items.Clear();

		//Init filtrers list
		filtersList.DataSource = SqlDBManager.GetFilters(Configuration.CurrentConnectionString, getProjectId(), Configuration.CurrentUserId, FilterType);
		filtersList.DataTextField = "Name";
		filtersList.DataValueField = "Id";
		filtersList.DataBind();

		// Add "Without filter" item to Filters List
		string withoutFilterItemText = ResourceHelper.LoadResString("WITHOUT_FILTER_ITEM");
		string withoutFilterItemValue = Convert.ToString(-1);
		ListItem item = new ListItem(withoutFilterItemText, withoutFilterItemValue);
		filtersList.Items.Insert(0, item);

		if (currentFilterId == 0)
		{
			// Add "Temporary filter" item to Filters List
			string temporaryFilterItemText = ResourceHelper.LoadResString("TEMPORARY_FILTER_ITEM");
			string temporaryFilterItemValue = Convert.ToString(0);
			item = new ListItem(temporaryFilterItemText, temporaryFilterItemValue);
			filtersList.Items.Insert(1, item);
		}
	}

	private int getProjectId()
	{
		// Error and event logs do not depend on a project, so -1 is passed as the project.
		if (FilterType == SqlDBManager.FilterType.ErrorLog || FilterType == SqlDBManager.FilterType.EventLog)
		{
			return -1;
		}
		return Configuration.CurrentProjectId;
	}

	private void raiseApplyFilterEvent(int filterId)
	{
		// raise event only if the delegate is not null
		if (ApplyFilter != null)
		{
			ApplyFilterEventArgs e = new ApplyFilterEventArgs(filterId, false);
			ApplyFilter(this, e);
		}
	}

	private void raiseFilterSelectedEvent(int filterId)
	{
		if (FilterSelected != null)
		{
			FilterSelectedEventArgs e = new FilterSelectedEventArgs(filterId);
			FilterSelected(this, e);
		}
	}

	private bool isNewFilterSelected
	{
		get
		{
			if (this.ViewState["IsNewFilterSelected"] == null)
			{
				return false;
			}
			else
			{
				return (bool)this.ViewState["IsNewFilterSelected"];
			}
		}
		set
		{
			this.ViewState["IsNewFilterSelected"] = value;
		}
	}
	/// <summary>
	/// Rebinds the list so a filter added or renamed elsewhere shows up, then selects filterId;
	/// filterId must be in the list or setting SelectedValue throws.
	/// </summary>
	public void UpdateFilterList(int filterId)
	{
		fillFiltersList(filterId);
		filtersList.SelectedValue = filterId.ToString();
		showFilterDescription(FilterId);
	}
}
