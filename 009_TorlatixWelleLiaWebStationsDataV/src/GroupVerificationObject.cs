/*
 * Holds one symbol awaiting group verification. It keeps the recognized value, the value a user
 * corrected it to, the page the symbol sits on, and two rectangles parsed from strings: one for
 * the symbol and one for its surrounding context.
 */
using System.Windows;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public class GroupVerificationObject: VerificationObject
	{
		string _initialSymbolValue;
		string _correctedSymbolValue;
		string _pageId;
		Rect _symbolRect;
		Rect _contextRect;

		public GroupVerificationObject(string fieldName, string referenceString, VerificationObjectState state,
			string initialSymbolValue, string correctedSymbolValue,
			string pageId, string symbolRect, string contextRect): base(fieldName, referenceString, state)
		{
			_initialSymbolValue = initialSymbolValue;
			// A corrected value is kept only for objects already in the Corrected state; any other
			// state starts with an empty string.
			_correctedSymbolValue = (_state == VerificationObjectState.Corrected) ? correctedSymbolValue : "";
			_pageId = pageId;
			_contextRect = Tools.ParseRectangle(contextRect);
			// When no symbol rectangle is given, the context rectangle is used for the symbol as
			// well.
			if (string.IsNullOrEmpty(symbolRect))
			{
				_symbolRect = _contextRect;
			}
			else
			{
				_symbolRect = Tools.ParseRectangle(symbolRect);
			}
		}

		public string CorrectedSymbolValue
		{
			get { return _correctedSymbolValue; }
			set { _correctedSymbolValue = value; }
		}

		public string InitialSymbolValue
		{
			get { return _initialSymbolValue; }
		}

		public string PageId
		{
			get { return _pageId; }
		}

		public Rect SymbolRect
		{
			get { return _symbolRect; }
		}

		public Rect ContextRect
		{
			get { return _contextRect; }
		}
	}
}
