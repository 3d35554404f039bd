using System;
using System.Collections;
using System.Collections.Generic;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using System.Windows;
using System.Windows.Media;
using System.Globalization;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Provides predefined SolidColorBrush objects and methods to construct brushes from argb values,
	/// SolidColorBrush by name or by system name.
	/// </summary>
	public static class ColorTools
	{
		/// <summary>
		/// Alpha value of fully opaque color.
		/// </summary>
		public const string OpaqueAlpha = "FF";

		/// <summary>
		/// Alpha value of fully transparent color.
		/// </summary>
		public const string TransparentAlpha = "00";

		/// <summary>
		/// Transparent color.
		/// To get new instance of the color use Colors#Transparent.
		/// </summary>
		public static readonly SolidColorBrush TransparentBrush = new SolidColorBrush(Colors.Transparent);

		/// <summary>
		/// White color.
		/// Equals to Color(FFFFFFFF).
		/// </summary>
		public static readonly SolidColorBrush WhiteBrush = new SolidColorBrush(Colors.White);

		/// <summary>
		/// Black color.
		/// Equals to Color(FF000000).
		/// </summary>
		public static readonly SolidColorBrush BlackBrush = new SolidColorBrush(Colors.Black);

		#region Predefined Colors

		// Colors are index-dependent!
		// predefinedColors[ColorName.X] should correspond to ColorName.X
		private static readonly long[] predefinedColors = new long[]
			{
				0xFFF0F8FF,	// Alice Blue.
				0xFFFAEBD7,	// Antique White.
				0xFF00FFFF,	// Aqua.
				0xFF7FFFD4,	// Aquamarine.
				0xFFF0FFFF,	// Azure.
				0xFFF5F5DC,	// Beige.
				0xFFFFE4C4,	// Bisque.
				0xFF000000,	// Black.
				0xFF0000FF,	// Blue.
				0xFFA52A2A,	// Brown.
				0xFF00FFFF,	// Cyan.
				0xFFA9A9A9,	// Dark Gray.
				0xFF808080,	// Gray.
				0xFF00FF00,	// Lime.
				0xFFD3D3D3,	// Light Gray.
				0xFFFF00FF,	// Magenta.
				0xFFFFA500,	// Orange.
				0xFF800080,	// Purple.
				0xFFFF0000,	// Red.
				0x00FFFFFF,	// Transparent.
				0xFFFFFFFF,	// White.
				0xFFFFFF00,	// Yellow.
				0xFF404040,	// Gray Dark.
				0xFFE4E4E4,	// Grey Header.
				0xFFFFD0D0,	// Error Presented Somewhere.
				0x00FFFFFF,	// Transparent Brush.
			};

		#endregion

		#region SystemColors

		/// <summary>
		/// Order matters: ColorFromSystemName indexes this array by the integer value of
		/// SystemColorName, so entries must follow that enum.
		/// </summary>
		private static readonly Color[] systemColors = new Color[]
			{
				SystemColors.ActiveBorderColor,
				SystemColors.ActiveCaptionColor,
				SystemColors.ActiveCaptionTextColor,
				SystemColors.AppWorkspaceColor,
				SystemColors.ControlColor,
				SystemColors.ControlDarkColor,
				SystemColors.ControlDarkDarkColor,
				SystemColors.ControlLightColor,
				SystemColors.ControlLightLightColor,
				SystemColors.ControlTextColor,
				SystemColors.DesktopColor,
				SystemColors.GrayTextColor,
				SystemColors.HighlightColor,
				SystemColors.HighlightTextColor,
				SystemColors.InactiveBorderColor,
				SystemColors.InactiveCaptionColor,
				SystemColors.InactiveCaptionTextColor,
				SystemColors.InfoColor,
				SystemColors.InfoTextColor,
				SystemColors.MenuColor,
				SystemColors.MenuTextColor,
				SystemColors.ScrollBarColor,
				SystemColors.WindowColor,
				SystemColors.WindowFrameColor,
				SystemColors.WindowTextColor
			};

		#endregion

		/// <summary>
		/// Predefined colors as argb values.
		/// </summary>
		public static IList<long> PredefinedColors
		{
			// Callers get a read-only wrapper, so the shared table cannot be changed through this
			// property.
			get { return Array.AsReadOnly(predefinedColors); }
		}

		/// <summary>
		/// Parses a string argb (alpha-red-green-blue), returns the corresponding Color structure.
		/// </summary>
		/// <param name="argbString">
		/// A string containing argb (alpha-red-green-blue) values with A plus F restriction:
		/// (10 || 16) + (0...xFF + ... + 0...xFF) + xFF.
		/// For example, parameter "FF5507A3" returns a Color structure corresponding to its word values.
		/// </param>
		public static Color ColorFromArgbString(string argbString)
		{
			// Exactly eight hex digits are required; Int64.Parse with HexNumber throws on any
			// non-hex character.
			Assertions.ArgumentValid(argbString != null && argbString.Length == 8);

			// Parsing into a long keeps values above 0x7FFFFFFF positive, e.g. "FF5507A3" becomes
			// 4283762595.
			long longColor = Int64.Parse(argbString, NumberStyles.HexNumber);
			return colorFromArgb(longColor);
		}

		/// <summary>
		/// Parses a string rgb (red-green-blue), returns the corresponding Color structure.
		/// </summary>
		/// <param name="rgbString">
		/// A string containing rgb (red-green-blue) values with A plus F restriction:
		/// (10 || 16) + (0...xFF + ... + 0...xFF). 
		/// For example, parameter "5507A3" returns a Color structure corresponding to its word values.
		/// </param>
		public static Color ColorFromRgbString(string rgbString)
		{
			Assertions.ArgumentValid(rgbString != null && rgbString.Length == 6);
			// Prefixing "FF" makes every rgb colour fully opaque, e.g. "5507A3" is parsed as
			// "FF5507A3".
			return ColorFromArgbString(OpaqueAlpha + rgbString);
		}

		/// <summary>
		/// Gets predefined color.
		/// </summary>
		/// <param name="name">
		/// Name of the color that corresponds to name of the returned Brush.
		/// Equals to integer index in the predefined colors array.
		/// </param>
		public static Color ColorFromName(ColorName name)
		{
			// Index-based lookup; a ColorName value outside the table range throws
			// IndexOutOfRangeException.
			return colorFromArgb(predefinedColors[(int)name]);
		}

		/// <summary>
		/// Gets system color name.
		/// </summary>
		/// <param name="name">
		/// System color name.
		/// </param>
		/// <returns></returns>
		public static Color ColorFromSystemName(SystemColorName name)
		{
			// Same rule as for predefined colours: an out-of-range SystemColorName value throws.
			return systemColors[(int)name];
		}

		/// <summary>
		/// Gets solid Brush by it's color.
		/// </summary>
		/// <param name="color">
		/// Color.
		/// </param>
		public static SolidColorBrush SolidBrushFromColor(Color color)
		{
			// Each call creates a new brush, unlike the shared static brushes above.
			return new SolidColorBrush(color);
		}

		/// <summary>
		/// Gets solid Brush by it's argb string.
		/// </summary>
		/// <param name="argbString">
		/// A string containing argb (alpha-red-green-blue) values with A plus F restriction:
		/// (10 || 16) + (0...xFF + ... + 0...xFF) + xFF.
		/// </param>
		public static SolidColorBrush SolidBrushFromArgbString(string argbString)
		{
			return new SolidColorBrush(ColorFromArgbString(argbString));
		}

		/// <summary>
		/// Gets solid Brush by it's rgb string.
		/// </summary>
		/// <param name="rgbString">
		/// A string containing argb (alpha-red-green-blue) values with A plus F restriction:
		/// (10 || 16) + (0...xFF + ... + 0...xFF). 
		/// </param>
		public static SolidColorBrush SolidBrushFromRgbString(string rgbString)
		{
			return new SolidColorBrush(ColorFromRgbString(rgbString));
		}

		/// <summary>
		/// Gets solid Brush by color name.
		/// </summary>
		/// <param name="name">
		/// Name of the color that corresponds to name of the returned Brush.
		/// </param>
		public static SolidColorBrush SolidBrushFromName(ColorName name)
		{
			return new SolidColorBrush(ColorFromName(name));
		}

		/// <summary>
		/// Gets system color brush by name.
		/// </summary>
		/// <param name="name">
		/// System color name.
		/// </param>
		/// <returns></returns>
		public static SolidColorBrush SolidBrushFromSystemName(SystemColorName name)
		{
			return new SolidColorBrush(ColorFromSystemName(name));
		}

		private static Color colorFromArgb(long argb)
		{
			// The range check keeps the value within 32 bits so that each shifted byte fits in a
			// byte.
			Assertions.ArgumentValid(argb >= 0 && argb <= 0xFFFFFFFF);

			// Each channel is masked and shifted down, e.g. 0xFF5507A3 gives A=255, R=0x55=85,
			// G=0x07=7, B=0xA3=163.
			long A = (long)((argb & 0xFF000000) >> 24);
			long R = (long)((argb & 0x00FF0000) >> 16);
			long G = (long)((argb & 0x0000FF00) >> 8);
			long B = (long)((argb & 0x000000FF) >> 0);

			return Color.FromArgb((byte)A, (byte)R, (byte)G, (byte)B);
		}
	}
}
