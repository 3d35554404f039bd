/*
 * Guards that throw ArgumentNullException, ArgumentException or InvalidOperationException when the
 * caller's condition is false. The caller evaluates the test itself, as in ArgumentNotNull(x !=
 * null). The overloads without text pass an empty string.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System;
	

    public static class Assertions {
		/// <summary>
		/// The text is handed to ArgumentNullException as its parameter name.
		/// </summary>
		public static void ArgumentNotNull(bool condition, string message) {
			if(!condition) {
				throw new ArgumentNullException(message);
			}
		}

		public static void ArgumentNotNull(bool condition) {
			ArgumentNotNull(condition, string.Empty);
		}

		public static void ArgumentValid(bool condition, string message) {
			if(!condition) {
				throw new ArgumentException(message);
			}
		}

		public static void ArgumentValid(bool condition) {
			ArgumentValid(condition, string.Empty);
		}

		public static void OperationValid(bool condition, string message) {
			if(!condition) {
				throw new InvalidOperationException(message);
			}
		}

		public static void OperationValid(bool condition) {
			OperationValid(condition, string.Empty);
		}
    }

}
