/*
 * Turns a boolean into a brush for XAML bindings: true gives the error highlight brush and false a
 * transparent one; only the forward direction is supported.
 */
using System;
using System.Windows.Data;
using System.Globalization;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class IsRequiredConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // The value must be a boxed bool; null or any other type makes the cast throw.
            return ColorTools.SolidBrushFromName((bool)value ? ColorName.ErrorPresentedSomewhere : ColorName.TransparentBrush);
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
