using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification {
    /// <summary>
    /// Popup окно обнаружения несвязанных столбцов
    /// </summary>
    public class UnmatchedColumnPopup {
        // Таблица
        private DocumentTable _table;

        // Индекс столбца
        private int _columnIndex;

        // Коллекция операций прикрепления столбцов
        private List<IUndoableOperation> _operations;

        // Граница таблицы
        private TableBorder _tableBorder;

        // Popup окно
        private Popup _popup = new Popup();

        // Список полей для прикрепления
        private ListBox _listBox = new ListBox();

        /// <summary>
        /// Создать popup окно для выбора поля по некорректному столбцу
        /// </summary>
        /// <param name="table">Таблица</param>
        /// <param name="columnIndex">Индекс столбца</param>
        /// <param name="operations">Коллекция операций прикрепления столбцов</param>
        /// <param name="tableBorder">Граница таблицы</param>
        /// <param name="needEmptyValue">Требуется ли добавить пустое значение поля в список прикрепляемых</param>
        public UnmatchedColumnPopup(DocumentTable table, int columnIndex, List<IUndoableOperation> operations,
                                    TableBorder tableBorder, bool needEmptyValue) {
            _table = table;
            _columnIndex = columnIndex;
            _operations = operations;
            _tableBorder = tableBorder;
            _popup.Tag = true; // Чтобы окно скрывалось после отпускания левой кнопки мыши
            _popup.Closed += popup_Closed;
            _popup.Style = App.GetXamlStyle("UnmatchedPopupStyle");
            _popup.Child = _listBox;
            _listBox.Style = App.GetXamlStyle("UnmatchedPopupListBoxStyle");
            // В списке прикрепляемых полей не должно быть полей, уже привязанных к другим столбцам
            var tableFieldRegion = _tableBorder.TableRegion;
            // Only ids above zero count as bound columns. Zero or negative ids mark unbound
            // columns and never exclude a field from the list.
            var excludedFieldIds = new HashSet<int>();
            foreach (TableColumn column in tableFieldRegion.Columns) {
                if (column.Id > 0) {
                    excludedFieldIds.Add(column.Id);
                }
            }

            // Добавить пустое поле в список для прикрепления
            if (needEmptyValue) {
                var emptyItem = new ListBoxItem();
                // Tag 0 marks the empty entry. itemReleased matches nothing for ids of zero or
                // below and only closes the menu.
                emptyItem.Tag = 0;
                emptyItem.Height = 20;
                emptyItem.Content = "";
                // handledEventsToo is true so the release still reaches itemReleased after the
                // ListBox has marked it handled while selecting.
                emptyItem.AddHandler(UIElement.MouseLeftButtonUpEvent, new MouseButtonEventHandler(itemReleased), true);
                _listBox.Items.Add(emptyItem);
            }

            // Добавить в список остальные поля таблицы
            var itemsToBindWith = ((TemplateInstanceGroup) table.TemplateField).InstanceTemplateField.Children;
            foreach (TemplateFieldBase templateField in itemsToBindWith) {
                // Fields with MaxRegionsCount 0 cannot own a region, so they are never offered for
                // a column.
                if (!excludedFieldIds.Contains(templateField.Id) && templateField.MaxRegionsCount != 0) {
                    var item = new ListBoxItem();
                    item.Tag = templateField.Id;
                    item.Content = templateField.DisplayName;
                    item.AddHandler(UIElement.MouseLeftButtonUpEvent, new MouseButtonEventHandler(itemReleased), true);
                    _listBox.Items.Add(item);
                }
            }

        }

        // Популап был скрыт
        private void popup_Closed(object sender, EventArgs e) {
            if (_operations != null && _operations.Count > 0) {
                // Every match made while the popup was open is recorded as one undo group, so a
                // single undo reverts them together. Clearing the shared list stops the same
                // operations from being added again on a later close.
                App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(_operations.ToArray()));
                _operations.Clear();
                _tableBorder.UpdateControlCoordinatesFromDocumentField();
            }
        }

        /// <summary>
        /// Показать popup окно
        /// </summary>
        /// <param name="leftTopCorner">Координаты верхнего левого угла, отностительно которого требуется расположить popup окно</param>
        public void Show(Point leftTopCorner) {
            App.ControlTreeRoot.ShowPopupMenu(_popup, leftTopCorner, PopupPlacement.Auto, true);           
        }

        // Пользователь отжал кнопку мыши
        private void itemReleased(object sender, MouseButtonEventArgs e) {
            e.Handled = true;
            var listBoxItem = (ListBoxItem) sender;
            // Tag is always an int here, because the constructor sets it on every item it adds.
            int fieldId = (int) listBoxItem.Tag;
            if (fieldId > 0) {
                // MatchColumn appends to _operations. They reach the undo history only when the
                // popup closes.
                _table.MatchColumn(_tableBorder, _columnIndex, fieldId, _operations);
            }
            
            App.ControlTreeRoot.HideCurrentMenu();
        }
    }
}
