/*
 * A list entry that binds its XAML to a document's info. DataContext is set before
 * InitializeComponent runs.
 */
using System.Windows.Controls;



namespace Torlatix.WelleLia.WebStations.Scanning.PageVerification
{
	public partial class DocumentListItem : UserControl
	{
		//========================================================================
		//
		// Конструктор.
		//
		//========================================================================
		public DocumentListItem(BatchPages.DocumentInfo docInfo)
		{
			DataContext = docInfo;
			InitializeComponent();
		}

	} // class DocumentListItem : UserControl
} // namespace Torlatix.WelleLia.WebStations.Scanning.PageVerification
