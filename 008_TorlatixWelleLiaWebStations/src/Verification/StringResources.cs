/*
 * Exposes one static StrRes instance through an instance property, so every StringResources object
 * returns the same resources.
 */
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class StringResources {
		public StringResources() { }
		public StrRes StrRes {
			get { return stringResources; }
		}

		private static StrRes stringResources = new StrRes();
	}
}
