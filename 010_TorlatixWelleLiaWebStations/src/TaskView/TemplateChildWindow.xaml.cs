/*
 * Dialog that lists a project's templates by name and lets the user pick one. The constructor
 * fills the list box and a map from each item back to its template id, then preselects the
 * requested template or the first one. OK stores the selected id and Cancel stores -1; the caller
 * reads SelectedTemplateId after the dialog closes.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public partial class TemplateChildWindow : ChildWindow
	{
        /// <summary>
        /// -1 means no template chosen. It stays -1 unless OK is pressed while an item is selected.
        /// </summary>
        private int _selectedTemplateId = -1;
        /// <summary>
        /// The list items show only names, so this map is the only way back from the selected item
        /// to its id.
        /// </summary>
        private Dictionary<ListBoxItem, int> _items = new Dictionary<ListBoxItem, int>();

        public TemplateChildWindow(ThumbnailPage thumbnailPage, int initialTemplateId)
        {
            InitializeComponent();
            bool isInitialIdFound = false;
            foreach (int templateId in thumbnailPage.Templates.TemplateIds)
            {
                ListBoxItem item = new ListBoxItem();
                item.Content = thumbnailPage.Templates.GetTemplateName(templateId);
                _items.Add(item, templateId);
                TemplateListBox.Items.Add(item);
                if (templateId == initialTemplateId)
                {
                    TemplateListBox.SelectedItem = item;
                    isInitialIdFound = true;
                }
                // This check runs on every pass until the initial id is found. For ids 3, 7, 9
                // with initial 7, pass one selects index 0, pass two selects 7 and sets the flag,
                // and pass three changes nothing. With no templates nothing is selected, and OK
                // yields -1.
                if (!isInitialIdFound && TemplateListBox.Items.Count > 0)
                {
                    TemplateListBox.SelectedIndex = 0;
                }
            }
        }

        public int SelectedTemplateId
        {
            get
            {
                return _selectedTemplateId;
            }
        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            ListBoxItem item = TemplateListBox.SelectedItem as ListBoxItem;
            if (item != null)
            {
                _selectedTemplateId = _items[item];
            }
            else
            {
                _selectedTemplateId = -1;
            }
            this.DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            _selectedTemplateId = -1;
            this.DialogResult = false;
        }
	}
}
