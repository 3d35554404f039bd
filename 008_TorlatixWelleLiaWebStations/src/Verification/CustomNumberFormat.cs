/*
 * Pairs a NumberFormatInfo with the NumberStyles to use alongside it, both fixed at construction.
 * The format must not be null; the styles are stored as given.
 */
using System.Globalization;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class CustomNumberFormat {
		public CustomNumberFormat(NumberFormatInfo format, NumberStyles styles) {
			Assertions.ArgumentNotNull(format != null);
			_format = format;
			_styles = styles;
		}

		public NumberFormatInfo Format {
			get { return _format; }
		}

		public NumberStyles Styles {
			get { return _styles; }
		}

		private NumberFormatInfo _format;
		private NumberStyles _styles;
	}
}
