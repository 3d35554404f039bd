/*
 * Pairs a NumberFormatInfo with the NumberStyles to use alongside it and exposes both read-only;
 * the format must be non-null, while any styles value is accepted.
 */
using System.Globalization;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class CustomNumberFormat
  {
    public NumberFormatInfo Format
    {
      get
      {
        return _format;
      }
    }

    public NumberStyles Styles
    {
      get
      {
        return _styles;
      }
    }

    public CustomNumberFormat( NumberFormatInfo format, NumberStyles styles )
    {
      Assertions.ArgumentNotNull( format != null );
      _format = format;
      _styles = styles;
    }

    NumberFormatInfo _format;
    NumberStyles _styles;
  }
}
