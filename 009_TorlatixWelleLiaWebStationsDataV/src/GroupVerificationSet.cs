/*
 * Collects the symbols that share one original recognized value under a description. An original
 * value of "true" or "false" marks sets whose symbols stand for checkmarks.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public class GroupVerificationSet
	{
		string originalSymbolValue;
		public string OriginalSymbolValue
		{
			get { return originalSymbolValue; }
		}

		string description;
		public string Description
		{
			get { return description; }
		}

		List<GroupVerificationObject> symbols = new List<GroupVerificationObject>();
		public List<GroupVerificationObject> Symbols
		{
			get { return symbols; }
		}

		public GroupVerificationSet(string _originalSymbolValue, string _description)
		{
			originalSymbolValue = _originalSymbolValue;
			description = _description;
		}
	}
}
