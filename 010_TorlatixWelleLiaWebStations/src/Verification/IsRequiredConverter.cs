/*
 * Maps a boxed bool to a brush, with true giving Peach and false giving FireOpal; it works one way
 * only, and ConvertBack throws.
 */
using System;
using System.Windows.Data;
using System.Windows.Controls;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class IsRequiredConverter : IValueConverter
	{
		#region IValueConverter Members

		public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
		{
			return ColorTools.SolidBrushFromName(((bool)value) ? ColorName.Peach : ColorName.FireOpal);
		}

		public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
		{
			throw new NotImplementedException();
		}

		#endregion
	}
}
