/*
 * Groups the context verification fields that share one description and one verification mode. The
 * mode later decides whether the fields are all kept, filtered down to uncertain ones, or cleared.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public class ContextVerificationSet
	{
		string description;
		public string Description
		{
			get { return description; }
		}

		FieldVerificationMode verificationMode;
		public FieldVerificationMode VerificationMode
		{
			get { return verificationMode; }
		}

		List<ContextVerificationObject> fields = new List<ContextVerificationObject>();
		public List<ContextVerificationObject> Fields
		{
			get { return fields; }
		}
		public ContextVerificationSet(string _description, FieldVerificationMode mode)
		{
			description = _description;
			verificationMode = mode;
		}
	}
}
