using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification.Extensions
{
  /// <summary>
  /// Provides a set of static methods for collections, lists and arrays.
  /// </summary>
  /// <remarks>
  /// Use arrays for read-only collections. It is better for performance and is simpler from developer's view.
  /// </remarks>
  public static class CollectionExtensions
  {
    /// <summary>
    /// Determines whether the collection null or has no elements.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="array">An Array.</param>
    /// <returns>true if the sequence is null or empty; otherwise, false.</returns>
    public static bool IsNullOrEmpty<T>(this T[] array)
    {
      return array == null || array.Length == 0;
    }

    /// <summary>
    /// Determines whether the specified sequence is null or has no elements.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="collection">A sequence to check for being null or empty.</param>
    /// <returns>true if the sequence is null or empty; otherwise, false.</returns>
    public static bool IsNullOrEmpty<T>(this ICollection<T> collection)
    {
      return collection == null || collection.Count == 0;
    }

    /// <summary>
    /// Determines whether the specified sequence has no elements.
    /// Throws ArgumentException if the specified sequence is null.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="array">A sequence to check for being empty.</param>
    /// <returns>true if the source sequence is empty; otherwise, false.</returns>
    public static bool IsEmpty<T>(this T[] array)
    {
      Assertions.ArgumentNotNull(array != null);
      return array.Length == 0;
    }

    /// <summary>
    /// Determines whether the specified sequence has no elements.
    /// Throws ArgumentException if the specified sequence is null.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="collection">A sequence to check for being empty.</param>
    /// <returns>true if the source sequence is empty; otherwise, false.</returns>
    public static bool IsEmpty<T>(this ICollection<T> collection)
    {
      Assertions.ArgumentNotNull(collection != null);
      return collection.Count == 0;
    }

    /// <summary>
    /// Gets the first element of the specified sequence.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="array">An Array to return the first element of.</param>
    /// <returns>The first element of the specified sequence.</returns>
    public static T First<T>(this T[] array)
    {
      Assertions.ArgumentNotNull(array != null);
      Assertions.ArgumentValid(array.Length > 0);

      return array[0];
    }

    /// <summary>
    /// Gets the last element of the specified sequence.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="array">An Array to return the last element of.</param>
    /// <returns>The last element of the specified sequence.</returns>
    public static T Last<T>(this T[] array)
    {
      Assertions.ArgumentNotNull(array != null);
      Assertions.ArgumentValid(array.Length > 0);

      return array[array.Length - 1];
    }

    /// <summary>
    /// Gets the first element of the specified sequence.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="list">A List<T> to return the first element of.</param>
    /// <returns>The first element of the specified sequence.</returns>
    public static T First<T>(this IList<T> list)
    {
      Assertions.ArgumentNotNull(list != null);
      Assertions.ArgumentValid(list.Count > 0);

      return list[0];
    }

    /// <summary>
    /// Gets the last element of the specified sequence.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="list">A List<T> to return the last element of.</param>
    /// <returns>The last element of the specified sequence.</returns>
    public static T Last<T>(this IList<T> list)
    {
      Assertions.ArgumentNotNull(list != null);
      Assertions.ArgumentValid(list.Count > 0);

      return list[list.Count - 1];
    }

    /// <summary>
    /// Gets an object, located in array before the element with specified index. If the index points to the first object, method returns the last one.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="array">Source array.</param>
    /// <param name="index">Element index.</param>
    /// <returns>The previous object of the array.</returns>
    public static T Previous<T>(this T[] array, int index)
    {
      Assertions.ArgumentNotNull(array != null);
      Assertions.ArgumentValid(index >= 0 && index < array.Length);
      // Index 0 wraps to the last element; a one-element array returns that same element.
      return index <= 0 ? array[array.Length - 1] : array[index - 1];
    }

    /// <summary>
    /// Gets an object, located in array after the element with specified index. If the index points to the last object, method returns the first one.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="array">Source array.</param>
    /// <param name="index">Element index.</param>
    /// <returns>The next object of the array.</returns>
    public static T Next<T>(this T[] array, int index)
    {
      Assertions.ArgumentNotNull(array != null);
      Assertions.ArgumentValid(index >= 0 && index < array.Length);
      // The last index wraps to the first element; a one-element array returns that same element.
      return index >= (array.Length - 1) ? array[0] : array[index + 1];
    }

    /// <summary>
    /// Gets an object, located in list before the element with specified index. If the index points to the first object, method returns the last one.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="list">Source list.</param>
    /// <param name="index">Element index.</param>
    /// <returns>The previous object of the list.</returns>
    public static T Previous<T>(this IList<T> list, int index)
    {
      Assertions.ArgumentNotNull(list != null);
      Assertions.ArgumentValid(index >= 0 && index < list.Count);
      // Index 0 wraps to the last element of the list.
      return index <= 0 ? list[list.Count - 1] : list[index - 1];
    }

    /// <summary>
    /// Gets an object, located in list after the element with specified index. If the index points to the last object, method returns the first one.
    /// </summary>
    /// <typeparam name="T">Type of the elements.</typeparam>
    /// <param name="list">Source list.</param>
    /// <param name="index">Element index.</param>
    /// <returns>The next object of the list.</returns>
    public static T Next<T>(this IList<T> list, int index)
    {
      Assertions.ArgumentNotNull(list != null);
      Assertions.ArgumentValid(index >= 0 && index < list.Count);
      // The last index wraps to the first element of the list.
      return index >= (list.Count - 1) ? list[0] : list[index + 1];
    }
    
    /// <summary>
    /// Compares this array to another array of structures using their Equals() method
    /// </summary>
    /// <typeparam name="T">The type of the elements.</typeparam>
    /// <param name="array1">An array to compare with array2.</param>
    /// <param name="array2">An array to compare with array1.</param>
    /// <returns>true if array1 equals array2; otherwise, false.</returns>
    public static bool IsEqualTo<T>(this T[] array1, T[] array2) where T : struct
    {
      // Also covers both arrays being null, which counts as equal.
      if (object.ReferenceEquals(array1, array2))
      {
        return true;
      }

      // One null array is never equal to another array, even an empty one.
      if (array1 == null || array2 == null || array1.Length != array2.Length)
      {
        return false;
      }

      for (int i = 0; i < array1.Length; i++)
      {
        // Comparison uses Equals on each element, in order, so the same elements in another order
        // are unequal.
        if (!array1[i].Equals(array2[i]))
        {
          return false;
        }
      }

      return true;
    }
  }
}
