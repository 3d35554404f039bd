/*
 * Lets a user view and change the event-type mask held by Configuration, where bit i of a uint
 * enables event type i. WriteEventMode holds the saved mask and SelectedWriteEventMode holds the
 * mask being edited in the popup; both live in ViewState. loadData maps the saved mask to one of
 * four dropdown choices and rebuilds the checkbox grid. Changing the dropdown applies a preset
 * mask and reopens the popup. OK reads the checkboxes in custom mode, writes a changed mask to
 * configuration and reloads.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlTypes;
using System.Web.UI;
using System.Web.UI.WebControls;
using AjaxControlToolkit;

/// <summary>
///Данный контрол предназначен для выбора режима обработки событий SQLEventMonitor-а
/// </summary>
public class EventLogWriteEventModeSelector : UserControl
{
	private const int EventTypesCount = 26;
	/// <summary>
	/// All 32 bits are set, so every event type is enabled, including bits above EventTypesCount.
	/// </summary>
	private const uint AllEventTypes = 4294967295u;
	private const uint EventTypesWOReportData = 4244511747u;
	private const uint EmptyEventTypes = 0u;

	protected Label lblNameValue;
	protected Label Label1;
	protected Label lblCurrentMode;
	protected LinkButton lbtnChange;
	protected Label lblPopUpTitle;
	protected LinkButton lbtnClose;
	protected DropDownList ModeList;
	protected GridView selectedEventTypeView;
	protected Button btnPanelOk;
	protected Button btnPanelCancel;
	protected Panel eventTypesList;
	protected Label lblShortDescription;
	protected Label lblWarning;
	protected ModalPopupExtender ModalPopupExtender;
	protected UpdatePanel UP;

	public uint WriteEventMode
	{
		get
		{
			// With no cached value, the mask is read from configuration once and kept in ViewState
			// for later postbacks.
			if (ViewState["WriteEventMode"] == null)
				ViewState["WriteEventMode"] = Configuration.GetCurrentEventLogWriteMethod();
			return Convert.ToUInt32(ViewState["WriteEventMode"]);
		}
		set
		{
			ViewState["WriteEventMode"] = value;
		}
	}

	public uint SelectedWriteEventMode
	{
		get
		{
			if (ViewState["SelectedWriteEventMode"] == null)
				ViewState["SelectedWriteEventMode"] = WriteEventMode;
			return Convert.ToUInt32(ViewState["SelectedWriteEventMode"]);
		}
		set
		{
			ViewState["SelectedWriteEventMode"] = value;
		}
	}

	protected void Page_Load(object sender, EventArgs e)
	{
		if (!IsPostBack)
			loadData();
	}

	protected void ModeList_SelectedIndexChanged(object sender, EventArgs e)
	{
		switch (ModeList.SelectedValue)
		{
			case "AllEventTypes":
				SelectedWriteEventMode = AllEventTypes;
				break;
			case "EventTypesWOReportData":
				SelectedWriteEventMode = EventTypesWOReportData;
				break;
			case "EmptyEventTypes":
				SelectedWriteEventMode = EmptyEventTypes;
				break;
			case "CustomEventTypes":
				// Custom mode starts with every type checked, and its grid rows become editable
				// because the dropdown value is now custom.
				SelectedWriteEventMode = AllEventTypes;
				break;
		}

		reLoadloadSelectedList();
		// Reopens the popup after the postback so the rebuilt grid stays visible.
		ModalPopupExtender.Show();
	}

	protected void btnPanelCancel_Click(object sender, EventArgs e)
	{
		loadData();
	}

	protected void btnPanelOk_Click(object sender, EventArgs e)
	{
		if (ModeList.SelectedValue == "CustomEventTypes")
		{
			uint mode = (uint)0;
			// Stays true only while every row so far is checked, and stays false once any row is
			// unchecked.
			Boolean allChecked = true;
			foreach (GridViewRow row in selectedEventTypeView.Rows)
			{
				int id = SqlDBManager.ColumnToInt(((IDictionary)selectedEventTypeView.DataKeys[row.RowIndex].Values)["Id"]);
				Boolean isChecked = ((CheckBox)row.FindControl("chkSelected")).Checked;

				if (allChecked) 
				{
					allChecked = isChecked;
				}

				if (isChecked == true)
					mode |= (uint)1 << id;
			}
			if (allChecked)
			{
				SelectedWriteEventMode = AllEventTypes;
			}
			else
			{
				SelectedWriteEventMode = mode;
			}
		}

		// Configuration is written only when the mask changed. loadData then runs in every case,
		// so the label and dropdown follow the saved mask.
		if (SelectedWriteEventMode != WriteEventMode)
		{
			WriteEventMode = SelectedWriteEventMode;
			Configuration.SetCurrentEventLogWriteMethod((uint)SelectedWriteEventMode);
		}
		loadData();
	}


	///<summary> Заполнение контрола по значению режима обработки событий SQLEventMonitor-а </summary>
	private void loadData()
	{
		switch (WriteEventMode)
		{
			case EmptyEventTypes:
				ModeList.SelectedValue = "EmptyEventTypes";
				break;
			case EventTypesWOReportData:
				ModeList.SelectedValue = "EventTypesWOReportData";
				break;
			case AllEventTypes:
				ModeList.SelectedValue = "AllEventTypes";
				break;
			// Any mask that matches none of the three presets is shown as custom.
			default:
				ModeList.SelectedValue = "CustomEventTypes";
				break;
		}

		lblCurrentMode.Text = ModeList.SelectedItem.Text;
		// Discards pending edits, so Cancel or a first load starts from the saved mask.
		SelectedWriteEventMode = WriteEventMode;

        reLoadloadSelectedList();
	}

	/// <summary>
	/// Перегрузка grid-а selectedEventTypeView с типами событий
	/// </summary>
	private void reLoadloadSelectedList()
	{
		DataTable eventTypesList = new DataTable("selecting");
		eventTypesList.Columns.Add("Checked", typeof(bool));
		eventTypesList.Columns.Add("Id", typeof(int));
		eventTypesList.Columns.Add("Name", typeof(string));
		eventTypesList.Columns.Add("Enabled", typeof(bool));

		for (int i = 0; i < EventTypesCount; i++)
		{
            // Row i is checked when bit i is set, so mask 9 checks rows 0 and 3. Only the low 26
            // bits get rows, and checkboxes are editable only in custom mode.
            bool isChecked = (((uint)SelectedWriteEventMode & (uint)(1 << i)) != 0);
			eventTypesList.Rows.Add(isChecked, i, ResourceHelper.LoadEventName(i), (ModeList.SelectedValue == "CustomEventTypes") ? true : false);
		}

		selectedEventTypeView.DataSource = eventTypesList;
		selectedEventTypeView.DataBind();

	}
}
