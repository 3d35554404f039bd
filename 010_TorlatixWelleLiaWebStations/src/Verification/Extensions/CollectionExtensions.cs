/*
 * Helpers for arrays and lists: emptiness tests, element-wise equality, first and last access, and
 * cyclic neighbour lookup. All except IsEqualTo and IsNullOrEmpty assert their preconditions
 * through Assertions instead of returning a default.
 */
namespace Torlatix.WelleLia.WebStations.Verification.Extensions {
	using System.Collections.Generic;

	public static class CollectionExtensions {
		public static bool IsEqualTo<T>(this T[] array1, T[] array2)
			where T : struct {
			// The same reference, including two nulls, counts as equal. Otherwise a single null or
			// a length difference counts as unequal, and the elements are compared with Equals in
			// order.
			if (object.ReferenceEquals(array1, array2))
				return true;

			if ((array1 == null) || (array2 == null) || (array1.Length != array2.Length))
				return false;

			for (int i = 0; i < array1.Length; i++) {
				if (!array1[i].Equals(array2[i]))
					return false;
			}

			return true;
		}

		/// <summary>
		/// Unlike IsNullOrEmpty, a null array here is a precondition failure.
		/// </summary>
		public static bool IsEmpty<T>(this T[] array) {
			Assertions.ArgumentNotNull(array != null);
			return array.Length == 0;
		}

		public static bool IsEmpty<T>(this ICollection<T> collection) {
			Assertions.ArgumentNotNull(collection != null);
			return collection.Count == 0;
		}

		public static bool IsNullOrEmpty<T>(this T[] array) {
			return (array == null) || (array.Length == 0);
		}

		public static bool IsNullOrEmpty<T>(this ICollection<T> collection) {
			return (collection == null) || (collection.Count == 0);
		}

		public static T First<T>(this T[] array) {
			Assertions.ArgumentNotNull(array != null);
			// An empty array is a precondition failure rather than a default value; Last and the
			// list overloads follow the same rule.
			Assertions.ArgumentValid(array.Length > 0);
			
			return array[0];
		}

		public static T Last<T>(this T[] array) {
			Assertions.ArgumentNotNull(array != null);
			Assertions.ArgumentValid(array.Length > 0);

			return array[array.Length - 1];
		}

		public static T First<T>(this IList<T> list) {
			Assertions.ArgumentNotNull(list != null);
			Assertions.ArgumentValid(list.Count > 0);

			return list[0];
		}

		public static T Last<T>(this IList<T> list) {
			Assertions.ArgumentNotNull(list != null);
			Assertions.ArgumentValid(list.Count > 0);

			return list[list.Count - 1];
		}

		public static T Previous<T>(this T[] array, int index) {
			Assertions.ArgumentNotNull(array != null);
			Assertions.ArgumentValid((index >= 0) && (index < array.Length));

			// Wraps around: for three elements, Previous(0) returns element 2, and a
			// single-element array returns its only element.
			if (index <= 0)
				return array[array.Length - 1];
			
			return array[index - 1];
		}

		public static T Next<T>(this T[] array, int index) {
			Assertions.ArgumentNotNull(array != null);
			Assertions.ArgumentValid((index >= 0) && (index < array.Length));

			// Wraps around: for three elements, Next(2) returns element 0.
			if (index >= (array.Length - 1))
				return array[0];

			return array[index + 1];
		}

		public static T Previous<T>(this IList<T> list, int index) {
			Assertions.ArgumentNotNull(list != null);
			Assertions.ArgumentValid((index >= 0) && (index < list.Count));

			// Same wrap-around rule for lists: index 0 yields the last item.
			if (index <= 0)
				return list[list.Count - 1];
			
			return list[index - 1];
		}

		public static T Next<T>(this IList<T> list, int index) {
			Assertions.ArgumentNotNull(list != null);
			Assertions.ArgumentValid((index >= 0) && (index < list.Count));

			if (index >= (list.Count - 1))
				return list[0];

			return list[index + 1];
		}
	}
}
