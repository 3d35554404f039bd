using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Extracts ocr text from xml document for full text search purposes.
	/// </summary>
	public class PageTextParser
	{
		private readonly XDocument _document;

		/// <summary>
		/// Initializes a new instance of the <see cref="PageTextParser"/> class.
		/// </summary>
		/// <param name="document">The document xml.</param>
		public PageTextParser(XDocument document)
		{
			Assertions.ArgumentNotNull((document != null));
			_document = document;
		}

		/// <summary>
		/// Create instance of <see cref="PageText"/>.
		/// </summary>
		/// <returns>New PageText.</returns>
		public PageText CreatePageText()
		{
			// Only the root page-text element under its namespace is read; a document without it
			// leaves pageTextElement null and the calls below depend on the extension methods to
			// cope.
			XElement pageTextElement = _document
				.Element(XElementExtensions.PageTextNamespace + DocumentXmlSchema.PageTextNode);
			int pageId = pageTextElement.KeyIntValue(DocumentXmlSchema.PageIdKey);
			List<PageWord> words = new List<PageWord>();
			// SafeTextChildren is used so a page with no word elements yields an empty word array
			// rather than a failure.
			foreach (XElement wordElement in pageTextElement.SafeTextChildren(DocumentXmlSchema.WordNode))
			{
				words.Add(createWord(wordElement));
			}

			// Words keep document order, so index positions match the order of word elements in
			// the XML.
			return new PageText(pageId, words.ToArray());
		}

		private PageWord createWord(XElement wordElement)
		{
			string text = wordElement.KeyValue(DocumentXmlSchema.WordTextKey);
			string rectString = wordElement.KeyValue(DocumentXmlSchema.CircumscribedRectangleKey);
			// The rectangle string is parsed by DocumentXmlParser, so its format rules are shared
			// with the main document parser.
			return new PageWord(text, DocumentXmlParser.ParseRectangleString(rectString));
		}
	}
}
