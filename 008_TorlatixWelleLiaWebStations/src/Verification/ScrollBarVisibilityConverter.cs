/*
 * Maps a numeric ScrollViewer extent to a scrollbar Visibility for one-way bindings: any positive
 * value shows the bar, zero or a negative value collapses it, and converting back is not
 * supported.
 */
using System;
using System.Windows;
using System.Windows.Data;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Converts value from ScrollViewer (ExtentHeight or ExtentWidth) to Visibility for
    /// scrollbar.
    /// </summary>
    public class ScrollBarVisibilityConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // The unboxing cast needs a boxed double, so a boxed int or a null value throws here.
            var dValue = (double) value;
            return dValue > 0 ? Visibility.Visible : Visibility.Collapsed;
        }

        public object ConvertBack(object value, Type targetType, object parameter,
            System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }
}
