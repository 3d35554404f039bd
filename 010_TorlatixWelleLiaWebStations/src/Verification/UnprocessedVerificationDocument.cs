/*
 * Holds a document's information together with its header, page information and properties, all
 * built from the DocumentXmlParser in the constructor; pages are looked up by id.
 */
using System.Collections.Generic;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class UnprocessedVerificationDocument
	{
		private DocumentInformation _information;
		private DocumentHeader _header;
		private Dictionary<int, PageInformation> _pageInformations;
		private DocumentProperties _properties;
		public UnprocessedVerificationDocument(DocumentInformation information, DocumentXmlParser parser)
		{
			Assertions.ArgumentNotNull(information != null);
			_information = information;
			Assertions.ArgumentNotNull(parser != null);
			_header = parser.CreateHeader();
			_pageInformations = parser.CreatePageInformations();
			_properties = new DocumentProperties(parser);
		}

		public DocumentInformation Information
		{
			get
			{
				return _information;
			}
		}

		public DocumentHeader Header
		{
			get
			{
				return _header;
			}
		}

		/// <summary>
		/// Returns a live view of the dictionary values, in no order promised by the dictionary.
		/// </summary>
		public ICollection<PageInformation> PageInformations
		{
			get
			{
				return _pageInformations.Values;
			}
		}

		public DocumentProperties Properties
		{
			get
			{
				return _properties;
			}
		}

		/// <summary>
		/// Returns null instead of throwing when no page with this id was parsed.
		/// </summary>
		public PageInformation GetPageInformation(int pageId)
		{
			PageInformation pageInformation;
			if (_pageInformations.TryGetValue(pageId, out pageInformation))
				return pageInformation;
			else
				return null;
		}
	}
}
