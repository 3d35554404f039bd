using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Document in which the verification data has not been processed yet.
	/// </summary>
	public class UnprocessedVerificationDocument
	{
		/// <summary>
		/// Both arguments are required; header, page informations and properties are built once
		/// from the parser and never change afterwards.
		/// </summary>
		public UnprocessedVerificationDocument( DocumentInformation information, DocumentXmlParser parser )
		{
			Assertions.ArgumentNotNull( information != null );
			_information = information;

			Assertions.ArgumentNotNull( parser != null );
			_header = parser.CreateHeader();
			_pageInformations = parser.CreatePageInformations();
			_properties = new DocumentProperties( parser );
		}

		/// <summary>
		/// Document information.
		/// </summary>
		public DocumentInformation Information
		{
			get { return _information; }
		}

		/// <summary>
		/// Document header.
		/// </summary>
		public DocumentHeader Header
		{
			get { return _header; }
		}

		/// <summary>
		/// Collection of page informations.
		/// </summary>
		public ICollection<PageInformation> PageInformations
		{
			// Live view of the dictionary values, in no guaranteed page order.
			get { return _pageInformations.Values; }
		}

		/// <summary>
		/// Document properties.
		/// </summary>
		public DocumentProperties Properties
		{
			get { return _properties; }
		}

		/// <summary>
		/// Returns page information by page id.
		/// </summary>
		/// <param name="pageId">Page id.</param>
		public PageInformation GetPageInformation( int pageId )
		{
			PageInformation pageInformation;
			if( _pageInformations.TryGetValue( pageId, out pageInformation ) )
				return pageInformation;

			return null;
		}

		private DocumentInformation _information;
		private DocumentHeader _header;
		private Dictionary<int, PageInformation> _pageInformations;
		private DocumentProperties _properties;
	}
}
