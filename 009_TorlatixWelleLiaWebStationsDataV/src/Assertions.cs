/*
 * Guard helpers that throw when the caller's condition is false and return silently otherwise;
 * each check has an overload that forwards an empty message.
 */
using System;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    /// <summary>
    /// Contains assertion methods
    /// </summary>
    public static class Assertions
    {
        /// <summary>
        /// The caller passes the result of its own null test; ArgumentNullException's single-string
        /// constructor stores the text as the parameter name.
        /// </summary>
        public static void ArgumentNotNull(bool condition, string message)
        {
            if (!condition)
                throw new ArgumentNullException(message);
        }

        public static void ArgumentNotNull(bool condition) { ArgumentNotNull(condition, string.Empty); }

        public static void ArgumentValid(bool condition, string message)
        {
            if (!condition)
                throw new ArgumentException(message);
        }

        public static void ArgumentValid(bool condition) { ArgumentValid(condition, string.Empty); }

        /// <summary>
        /// Meant for object-state checks rather than argument checks.
        /// </summary>
        public static void OperationValid(bool condition, string message)
        {
            if (!condition)
                throw new InvalidOperationException(message);
        }

        public static void OperationValid(bool condition) { OperationValid(condition, string.Empty); }
    }
}
