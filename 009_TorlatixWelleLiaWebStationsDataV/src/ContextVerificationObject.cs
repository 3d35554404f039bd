/*
 * Holds one field's recognized text for context verification, together with a per-character flag
 * list, the page rectangles of the field and of its paragraphs, an error marker and a
 * double-verification error message. SymbolFlags is kept index-aligned with Text. GetDocumentName
 * finds the document through the page of the first context rectangle.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public class ContextVerificationObject : VerificationObject
	{
		string _text;

		public string Text
		{
			get { return _text; }
			set { _text = value; }
		}

		List<SymbolProperties> _symbolFlags = new List<SymbolProperties>();

		public List<SymbolProperties> SymbolFlags
		{
			get { return _symbolFlags; }
			set
			{
				// The new list must have one entry per character of Text, e.g. a 5-character text
				// needs 5 flags. Text itself can be replaced without this check.
				Assertions.ArgumentValid(value.Count == _text.Length);
				_symbolFlags = value;
			}
		}

		List<ObjectRectangle> _contextRects = new List<ObjectRectangle>();
		public List<ObjectRectangle> ContextRects
		{
			get { return _contextRects; }
		}

		List<ObjectRectangle> _paragraphRects = new List<ObjectRectangle>();
		public List<ObjectRectangle> ParagraphRects
		{
			get { return _paragraphRects; }
		}

		bool _hasErrors;
		public bool HasErrors
		{
			get { return _hasErrors; }
		}

		string _doubleVerificationError;
		public string DoubleVerificationError
		{
			get { return _doubleVerificationError; }
		}

		int _initialUncertainCharacterCount = 0;
		public int InitialUncertainCharacterCount
		{
			get { return _initialUncertainCharacterCount; }
			set { _initialUncertainCharacterCount = value; }
		}

		public ContextVerificationObject(string fieldName, string referenceString, VerificationObjectState state, string text, bool hasErrors, string doubleVerificationError)
			: base(fieldName, referenceString, state)
		{
			_text = text;
			_hasErrors = hasErrors;
			_doubleVerificationError = doubleVerificationError;
		}

		public string GetDocumentName()
		{
			// Any failure, such as an empty ContextRects list, returns an empty string instead of
			// throwing.
			try
			{
				string pageId = ContextRects[0].PageId;
				return App.CurrentTask.GetPageInformation(pageId).DocumentName;
			}
			catch
			{
				return string.Empty;
			}
		}
	}
}
