using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	/// <summary>
	/// Represents a ChildWindow for section changing
	/// </summary>
	public partial class SectionChildWindow : ChildWindow
	{
		/// <summary>
		/// Empty stands for an annex page, matching the Tag of the annex item.
		/// </summary>
		string _selectedSection = string.Empty;

		/// <summary>
		/// Initializes a new instance of the <see cref="SectionChildWindow"/> class with the specified
		/// page and ThumbnailPage objects.
		/// </summary>
		/// <param name="page">The page to be set annex.</param>
		/// <param name="thumbnailPage">The ThumbnailPage.</param>
		public SectionChildWindow(PageControl page, ThumbnailPage thumbnailPage)
		{
			InitializeComponent();

			bool selectionFound = false;
			// When the document's current template is not known here, only the annex item is
			// offered.
			if (thumbnailPage.Templates.TemplateIds.Contains(page.Document.CurrentTemplateId))
			{
				DocumentTemplate template = thumbnailPage.Templates.GetTemplateBody(page.Document.CurrentTemplateId);
				foreach (TemplateSection section in template.Sections)
				{
					ListBoxItem item = new ListBoxItem();
					item.Content = string.Format(NonLocalizedStrings.TemplateSectionFormat, template.Name, PageControl.GetLocalizedSectionName(page.Document, section.Name));
					item.Tag = section.Name;
					SectionListBox.Items.Add(item);

					// Set last selected section as a default selection.
					if (page.SectionName == section.Name)
					{
						selectionFound = true;
						SectionListBox.SelectedItem = item;
					}
				}
			}           
			ListBoxItem annexItem = new ListBoxItem();
			annexItem.Content = StrRes.AnnexPage;
			annexItem.Tag = string.Empty;
			SectionListBox.Items.Add(annexItem);
			// A page with no section name is an annex page, so the annex item is selected.
			if (string.IsNullOrEmpty(page.SectionName))
			{
				selectionFound = true;
				SectionListBox.SelectedItem = annexItem;
			}
			// Only for a section name the current template lacks; the annex item always exists, so
			// the list is never empty.
			if (!selectionFound) // If nothing is chosen earlier, select first item.
				if (SectionListBox.Items.Count > 0)
					SectionListBox.SelectedIndex = 0;
		}

		/// <summary>
		/// Gets the name of the section chosen by the user; empty for an annex page.
		/// </summary>
		public string SelectedSection
		{
			get { return _selectedSection; }
		}

		/// <summary>
		/// Handles an occurrence of <see cref="Button.Click"/> for OkButton,
		/// sets result to true and returns selected section.
		/// </summary>
		/// <param name="sender"><c>Object</c> the event is raised by.</param>
		/// <param name="e">Contains event data.</param>
		private void okButtonClicked(object sender, RoutedEventArgs e)
		{
			ListBoxItem selectedItem = SectionListBox.SelectedItem as ListBoxItem;
			if (selectedItem != null)
				_selectedSection = selectedItem.Tag.ToString();
			else _selectedSection = string.Empty;

			DialogResult = true;
		}

		/// <summary>
		/// Handles an occurrence of <see cref="Button.Click"/> for CancelButton,
		/// sets result to false and returns an empty string..
		/// </summary>
		/// <param name="sender"><c>Object</c> the event is raised by.</param>
		/// <param name="e">Contains event data.</param>
		private void cancelButtonClicked(object sender, RoutedEventArgs e)
		{
			_selectedSection = string.Empty;

			DialogResult = false;
		}
	}
}
