namespace Torlatix.WelleLia.WebStations.DataVerification 
{
	// Stores the information about one page image.
	public class PageInformation
	{
		private string _pageId;
		private string _pageModification;
		private bool _hasColorImage;
		private string _documentId;
		private string _documentName;
		
		// Initializes a new instance of the PageInformation class.
		public PageInformation(string pageId, string pageModification, bool hasColorImage, string documentId, string documentName)
		{
			_pageId = pageId;
			_pageModification = pageModification;
			_hasColorImage = hasColorImage;
			_documentId = documentId;
			_documentName = documentName;
		}

		// Gets a page id.
		public string PageId
		{
			get { return _pageId; }
		}

		// Gets a version of the page image.
		public string PageModification
		{
			get { return _pageModification; }
		}

		// Defines if the page has a color image.
		public bool HasColorImage
		{
			get { return _hasColorImage; }
		}

		// Gets a document id.
		public string DocumentId
		{
			get { return _documentId; }
		}

		// Gets a document name.
		public string DocumentName
		{
			get { return _documentName; }
		}
	}
}
