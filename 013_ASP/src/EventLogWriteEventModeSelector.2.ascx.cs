using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Web;
using System.Web.Profile;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Xml.Linq;
using TortazaJsonAction;

/// <summary>
/// Вебконтрол, который позволяет менять режим записи в журнал событий, просматривать текущий и возможные
/// </summary>
public partial class EventLogWriteEventModeSelector : System.Web.UI.UserControl
{

    /// <summary>
    /// Keys under which this control keeps its state in ViewState. They are prefixed with the
    /// control name so they stay distinct from other keys. The cached mode table is kept under
    /// PossibleModes, apart from the current mode object.
    /// </summary>
    public static class ViewStateKeys 
    {
        /// <summary>
        /// текущий режим в записи журнала событий
        /// </summary>
        public const string CurrentMode = "EventLogWriteEventModeSelector_currentMode";
        /// <summary>
        /// индекс текущего режима в записи журнала событий
        /// </summary>
        public const string CurrentIndex = "EventLogWriteEventModeSelector_currentIndex";
        /// <summary>
        /// выбранное значение режима записи в журнал событий
        /// </summary>
        public const string SelectedMode = "EventLogWriteEventModeSelector_selectedMode";
        /// <summary>
        /// выбранный индекс режима записи в журнал событий
        /// </summary>
        public const string SelectedIndex = "EventLogWriteEventModeSelector_selectedIndex";
        /// <summary>
        /// Список типов событий
        /// </summary>
        public const string EventTypesList = "EventLogWriteEventModeSelector_eventTypesList";
        /// <summary>
        /// Таблица возможных режимов записи в журнал событий
        /// </summary>
        public const string PossibleModes = "EventLogWriteEventModeSelector_possibleModes";

    }
    #region Константы
    /// <summary>
    /// Имя колонки от хранимой процедуры, по которому определяется выбранные типы событий.
    /// </summary>
    public const string SelectedColumnName = "Checked";
    /// <summary>
    /// Занчение ,котороге должно быть выбрано для выбранной комбинации события. 
    /// Хранится в имени комбинации, ниже, в значении Value. Если это значение
    /// присутсвует в имени комбинаци, комбинация считается выбранной.
    /// </summary>
    public const string NormalSelectedValue = "1";
    /// <summary>
    /// Занчение ,котороге должно быть выбрано для невыбранной комбинации события. 
    /// Хранится в имени комбинации, ниже, в значении Value. Если это значение
    /// присутсвует в имени комбинаци , комбинация считается невыбранной.
    /// </summary>
    public const string NormalNotSelectedValue = "0";

    /// <summary>
    /// Значение Value,которого нет в комбинации
    /// Хранится в имени комбинации, ниже, в значении Value. Если это значение
    /// присутсвует в имени комбинаци , для этой типа события разрешения комбинации
    /// запрещается изменять(всегда одна соответвующая выбранная комбинация).
    /// </summary>
    public const string NonRemovableValue = "-1";
    #endregion

    #region Приватные свойства
    
    /// <summary>
    /// Возможные режимы записи событий в журнал событий БД 
    /// </summary>
    private XElement PossibleModes {
        // Lazily loads the mode table once, converts it to XML and caches it in ViewState, so
        // later postbacks skip the database unless the key has been cleared.
        get {
            // The table has its own key, separate from the mode objects.
            if(this.ViewState[ViewStateKeys.PossibleModes] == null) {
                this.ViewState[ViewStateKeys.PossibleModes] = XElement.Parse(TortazaJsonWriter.WriteString(
                    StoredProcedureExecHelper.GetTable(DBHelper.DB().SystemManagement,
                "sp_GetPossibleEventLogWriteModes",
                new Parameter("@Language", HttpHelper.FullLocale))));
            }
            return this.ViewState[ViewStateKeys.PossibleModes] as XElement;
        }
    }
    /// <summary>
    /// Текущий режим записи
    /// </summary>
    private EventLogWriteEventMode CurrentMode {
        // The first time through, this takes the row flagged IsCurrent and records both its
        // position and a mode object built from it. On later calls it refreshes the stored index
        // from the stored mode's id.
        get {
            if(this.ViewState[ViewStateKeys.CurrentIndex] == null)
                foreach(XElement element in this.PossibleModes.Element("Table").Elements("Row"))
                    if((bool)element.Element("IsCurrent")) {
                        // The index is found by a second scan of all rows. With several IsCurrent
                        // rows, the first one found wins in both the loop and this search.
                        this.ViewState[ViewStateKeys.CurrentIndex] = Array.FindIndex(this.PossibleModes.Element("Table").Elements("Row").ToArray(), delegate(XElement arg3) {
                            return (bool)arg3.Element("IsCurrent");
                        });
                        // The mode object is kept under its own key, apart from the mode table.
                        this.ViewState[ViewStateKeys.CurrentMode] =
                            new EventLogWriteEventMode((Guid)element.Element("EventLogWriteModeId"), element.Element("Name").Value,
                                element.Element("Description").Value, (bool)element.Element("UseReportSchema"));
                        return this.ViewState[ViewStateKeys.CurrentMode] as EventLogWriteEventMode;

                    }
            // Reached when no row is flagged IsCurrent, or when the index was already stored. The
            // index is then recomputed by matching the mode id only.
            if(ViewState[ViewStateKeys.CurrentIndex] != null)
                this.ViewState[ViewStateKeys.CurrentIndex] = Array.FindIndex(this.PossibleModes.Element("Table").Elements("Row").ToArray(),
                    delegate(XElement arg3) { return EventLogWriteEventMode.CompareModeId((Guid)arg3.Element("EventLogWriteModeId"), (this.ViewState[ViewStateKeys.CurrentMode] as EventLogWriteEventMode).EventLogWriteModeId); });
            return this.ViewState[ViewStateKeys.CurrentMode] as EventLogWriteEventMode;
        }
        // A non-null value is kept only if some row matches it
        // on every field: id, name, description and UseReportSchema. Otherwise the stored mode
        // becomes null. Null is stored as given.
        set {
            if(value != null) {
                this.ViewState[ViewStateKeys.CurrentIndex] = Array.FindIndex(this.PossibleModes.Element("Table").Elements("Row").ToArray(),
                    delegate(XElement arg3) {
                        // The comparison is against the new value.
                        return EventLogWriteEventMode.CompareModeId((Guid)arg3.Element("EventLogWriteModeId"), value.EventLogWriteModeId)
                        && string.Compare(arg3.Element("Name").Value, value.Name) == 0
                        && string.Compare(arg3.Element("Description").Value, value.Description) == 0
                        && (bool)arg3.Element("UseReportSchema") == (bool)value.UseReportSchema;
                    });
                // An index of -1 means no row matched. The mode is cleared, and value is dropped
                // without being stored.
                if((int)this.ViewState[ViewStateKeys.CurrentIndex] == -1) {
                    this.ViewState[ViewStateKeys.CurrentMode] = null;
                    return;
                }
            }
            this.ViewState[ViewStateKeys.CurrentMode] = value;
        }

    }
    /// <summary>
    /// Выбранный режим записи
    /// </summary>
    private EventLogWriteEventMode SelectedMode {
        // Works the same way as CurrentMode, but uses the IsSelected flag and the SelectedIndex
        // and SelectedMode keys.
        get {
            if(this.ViewState[ViewStateKeys.SelectedIndex] == null)
                foreach(XElement element in this.PossibleModes.Element("Table").Elements("Row"))
                    if((bool)element.Element("IsSelected")) {
                        this.ViewState[ViewStateKeys.SelectedIndex] = Array.FindIndex(this.PossibleModes.Element("Table").Elements("Row").ToArray(), delegate(XElement arg3) {
                            return (bool)arg3.Element("IsSelected");
                        });
                        this.ViewState[ViewStateKeys.SelectedMode] =
                            new EventLogWriteEventMode((Guid)element.Element("EventLogWriteModeId"), element.Element("Name").Value,
                                element.Element("Description").Value, (bool)element.Element("UseReportSchema"));
                        return this.ViewState[ViewStateKeys.SelectedMode] as EventLogWriteEventMode;

                    }
            if(ViewState[ViewStateKeys.SelectedIndex] != null)
                this.ViewState[ViewStateKeys.SelectedIndex] = Array.FindIndex(this.PossibleModes.Element("Table").Elements("Row").ToArray(),
                    delegate(XElement arg3) { return EventLogWriteEventMode.CompareModeId((Guid)arg3.Element("EventLogWriteModeId"), (this.ViewState[ViewStateKeys.SelectedMode] as EventLogWriteEventMode).EventLogWriteModeId); });
            return this.ViewState[ViewStateKeys.SelectedMode] as EventLogWriteEventMode;
        }
        // Matching runs against the new value. If nothing
        // matches, the stored mode is cleared.
        set {
            if(value != null) {
                this.ViewState[ViewStateKeys.SelectedIndex] = Array.FindIndex(this.PossibleModes.Element("Table").Elements("Row").ToArray(),
                    delegate(XElement arg3) {
                        return EventLogWriteEventMode.CompareModeId((Guid)arg3.Element("EventLogWriteModeId"), value.EventLogWriteModeId)
                        && string.Compare(arg3.Element("Name").Value, value.Name) == 0
                        && string.Compare(arg3.Element("Description").Value, value.Description) == 0
                        && (bool)arg3.Element("UseReportSchema") == (bool)value.UseReportSchema;
                    });
                if((int)this.ViewState[ViewStateKeys.SelectedIndex] == -1) {
                    this.ViewState[ViewStateKeys.SelectedMode] = null;
                    return;
                }
            }
            this.ViewState[ViewStateKeys.SelectedMode] = value;


        }

    }
    /// <summary>
    /// Типизированный список типов событий.
    /// </summary>
    private  List<EventLogWriteEventType> eventTypes {
        // Never returns null. An empty list is created and stored on first access, so callers can
        // add to it or clear it directly.
        get {
            if(this.ViewState[ViewStateKeys.EventTypesList] == null)
                this.ViewState[ViewStateKeys.EventTypesList] = new List<EventLogWriteEventType>();
            return this.ViewState[ViewStateKeys.EventTypesList] as List<EventLogWriteEventType>;
        }
        set {
            this.ViewState[ViewStateKeys.EventTypesList] = value;
        }
    }
    
    #endregion
    #region Приватные методы
    /// <summary>
    /// Вытаскивает список типов событий.
    /// </summary>
    private void updateList() {
        // The currently checked URIs go to the procedure as one comma-separated string, along with
        // the selected mode id and the locale. If SelectedMode is null, dereferencing it here
        // throws.
        XElement currentComboinations = XElement.Parse(TortazaJsonWriter.WriteString(
                    StoredProcedureExecHelper.GetTable(DBHelper.DB().SystemManagement,
                "sp_GetPossibleEventLogWriteEventModeCombinations",
                new Parameter("@EventTypeURIs", addEarlierCheckeds()), new Parameter("@EventLogEventModeId", this.SelectedMode.EventLogWriteModeId), new Parameter("@Language", HttpHelper.FullLocale))));

        // A row counts as checked when any IsSelected value equals one of the row's Item values.
        // With no Item elements, the row comes out unchecked.
        eventTypes = ((from command in currentComboinations.Element("Table").Elements("Row")
                       let array = from argument in command.Elements("Item") select argument.Value
                       select new EventLogWriteEventType(command.Elements("IsSelected").Where(arg => array.Contains(arg.Value)).Any()
                                   , command.Element("EventTypeURI").Value, command.Element("Name").Value, command.Logical("IsEditable"))).ToList());
        // Binds the freshly built list. Because the list also lives in ViewState, the next call
        // sends this selection back as the "earlier checked" set.
        this.selectedEventTypeView.DataSource = eventTypes;
        this.selectedEventTypeView.DataBind();
    }

    /// <summary>
    /// Проверяет, запрещенн ли выбор для типа событий.
    /// </summary>
    /// <param name="ruleName"> Правило</param>
    /// <returns>true, если запрещено, иначе false.</returns>
    private bool isNotAvailableSelectRule(string ruleName) {
        // Every call reruns the stored procedure, and ModeList_SelectedIndexChanged calls this
        // once per mode row. The name comparison ignores case under the current culture. If more
        // than one row matches, SingleOrDefault throws.
        return XElement.Parse(TortazaJsonWriter.WriteString(StoredProcedureExecHelper.GetTable
                                                (DBHelper.DB().SystemManagement,
                                                "sp_GetNormalValuesForCustomCombinationEventTypes"))).Element("Table")
            .Elements("Row").Where(arg => string.Compare(arg.Element("Name").Value, ruleName,StringComparison.CurrentCultureIgnoreCase)==0).SingleOrDefault() != null;
    }
    /// <summary>
    /// Собирает значения UID выбранных типов событий в строку.
    /// </summary>
    /// <returns>Выбранные типы.</returns>
    private string addEarlierCheckeds() {
        // Builds the list as, for example, checked URIs a and c out of [a, b, c] giving "a,c". If
        // nothing is checked, the result is an empty string.
        string eventTypeIds = "";
        for(int i = 0; i < eventTypes.Count; i++)
            if(eventTypes[i].Checked) {
                eventTypeIds = (eventTypeIds.Length > 0 ? eventTypeIds + "," : "") + eventTypes[i].URI;
            }
        return eventTypeIds;
    }
    private void refreshEvents() {
        // Releases the database connections after the mode changes.
        DBHelper.ReleaseConnections();
    }

    #endregion
    #region Обработчики событий

    /// <summary>
    /// Выбран режим записи
    /// </summary>
    /// <param name="sender">Инициатор события</param>
    /// <param name="e">Параметры</param>
    protected void ModeList_SelectedIndexChanged(object sender, EventArgs e) {
        // Each option selects the mode row whose name matches a configured name. If none matches,
        // SelectedMode becomes null. If several match, SingleOrDefault throws.
        switch(this.ModeList.SelectedValue) {
            case "AllEventTypes":
                // For "all types", the row is picked by the rule lookup in
                // isNotAvailableSelectRule instead of by a configured name.
                this.SelectedMode = this.PossibleModes.Element("Table").Elements("Row").Where(
                    arg => isNotAvailableSelectRule(arg.Element("Name").Value)).Select(
                    arg => new EventLogWriteEventMode((Guid)arg.Element("EventLogWriteModeId"),
                        arg.Element("Name").Value, arg.Element("Description").Value,
                        (bool)arg.Element("UseReportSchema"))).SingleOrDefault();
                break;
            case "EventTypesWOReportData":
                this.SelectedMode = this.PossibleModes.Element("Table").Elements("Row").Where(
                    arg => string.Compare(arg.Element("Name").Value,
                    DataAccessSettings.EventLogWriteEventModeWOReportSchema, true) == 0).
                        Select(arg => new EventLogWriteEventMode((Guid)arg.Element("EventLogWriteModeId"),
                        arg.Element("Name").Value, arg.Element("Description").Value,
                        (bool)arg.Element("UseReportSchema"))).SingleOrDefault();
                break;
            case "EmptyEventTypes":
                this.SelectedMode = this.PossibleModes.Element("Table").Elements("Row").Where(
                    arg => string.Compare(arg.Element("Name").Value,
                    DataAccessSettings.EventLogWriteEventModeNoEvents, true) == 0).
                        Select(arg => new EventLogWriteEventMode((Guid)arg.Element("EventLogWriteModeId"),
                        arg.Element("Name").Value, arg.Element("Description").Value,
                        (bool)arg.Element("UseReportSchema"))).SingleOrDefault();
                break;
            case "CustomEventTypes":
                this.SelectedMode = this.PossibleModes.Element("Table").Elements("Row").Where(
                    arg => string.Compare(arg.Element("Name").Value,
                    DataAccessSettings.EventLogWriteEventModeCustomEvents, true) == 0).
                        Select(arg => new EventLogWriteEventMode((Guid)arg.Element("EventLogWriteModeId"),
                        arg.Element("Name").Value, arg.Element("Description").Value,
                        (bool)arg.Element("UseReportSchema"))).SingleOrDefault();
                break;
        }
        // The list is rebuilt for the new mode. When SelectedMode is null this call throws.
        updateList();
    }

    /// <summary>
    /// Нажата кнопка Ок.
    /// </summary>
    /// <param name="sender">Инициатор события</param>
    /// <param name="e">Параметры</param>
    protected void btnPanelOk_Click(object sender, EventArgs e) {
        // The selected mode is copied to current. If the setter ends up storing null, the
        // Description read below throws.
        this.CurrentMode = this.SelectedMode;
        this.lblCurrentMode.Text = this.CurrentMode.Description;
        // The cached type list is emptied so the next popup starts with no earlier checks, and the
        // grid is rebound to the now-empty list.
        eventTypes.Clear();
        this.selectedEventTypeView.DataBind();
        refreshEvents();
    }
    /// <summary>
    /// Нажата кнопка Отмена.
    /// </summary>
    /// <param name="sender">Инициатор события</param>
    /// <param name="e">Параметры</param>
    protected void btnPanelCancel_Click(object sender, EventArgs e) {
    }
    #endregion
}
