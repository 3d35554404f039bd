using System;

namespace Torlatix.WelleLia.WebStations.GetTask
{
    /// <summary>
    /// Guard helpers that throw when a required condition is false.
    /// </summary>
    public static class Tools
    {
        /**
         * Проверяет условие condition и выбрасывает ArgumentException с
         * сообщением message в случае неуспеха.
         */
        public static void ArgumentAssert(bool condition, string message = "")
        {
            if (!condition)
                throw new ArgumentException(message);
        }

        /**
         * Проверяет условие condition и выбрасывает InvalidOperationException с
         * сообщением message в случае неуспеха.
         */
        public static void InvalidOperationAssert(bool condition, string message = "")
        {
            if (!condition)
                throw new InvalidOperationException(message);
        }

        /// <summary>
        /// Separate overload without a message; it behaves the same as passing an empty message.
        /// </summary>
        public static void InvalidOperationAssert(bool condition)
        {
            InvalidOperationAssert(condition, "");
        }
    }
}
