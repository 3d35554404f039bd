/*
 * Checks a condition and throws when it is false: ArgumentException for argument checks,
 * InvalidOperationException for state checks.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Scanning
{
    public static class Tools
    {
        public static void ArgumentAssert(bool condition, string message)
        {
            if(!condition)
                throw new ArgumentException( message );
        }

        /// <summary>
        /// Throws with an empty message when the condition is false.
        /// </summary>
        public static void ArgumentAssert(bool condition )
        {
            ArgumentAssert(condition, "");
        }

        public static void InvalidOperationAssert(bool condition, string message)
        {
            if (!condition)
                throw new InvalidOperationException(message);
        }

        /// <summary>
        /// Same as the overload above, passing an empty message.
        /// </summary>
        public static void InvalidOperationAssert(bool condition)
        {
            InvalidOperationAssert(condition, "");
        }

    }
}
