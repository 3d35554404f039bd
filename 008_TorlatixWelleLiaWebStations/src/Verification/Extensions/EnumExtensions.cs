using System.Windows.Input;
#if SILVERLIGHT
using Torlatix.WelleLia.WebStations.TaskView;
#endif

namespace Torlatix.WelleLia.WebStations.Verification.Extensions
{
	/// <summary>
	/// Methods to help to work with enumerations.
	/// </summary>
	public static class EnumExtensions
	{
		/// <summary>
		/// Ensures that the selected ModifierKeys have all specified keys.
		/// </summary>
		/// <param name="keyboard">ModifierKeys value to check.</param>
		/// <param name="keys">ModifierKeys value to verify.</param>
		public static bool HasAllKeys(this ModifierKeys keyboard, ModifierKeys keys)
		{
			return (keyboard & keys) == keys;
		}

		/// <summary>
		/// Ensures that the selected ModifierKeys have one of specified keys.
		/// </summary>
		/// <param name="keyboard">ModifierKeys value to check.</param>
		/// <param name="keys">ModifierKeys value to verify.</param>
		public static bool HasOneOfKeys(this ModifierKeys keyboard, ModifierKeys keys)
		{
			return (keyboard & keys) != ModifierKeys.None;
		}

#if SILVERLIGHT
		/// <summary>
		/// Activates the specified element.
		/// </summary>
		/// <param name="state">TaskElementState value to transform.</param>
		public static TaskElementState Activate(this TaskElementState state)
		{
			return state | TaskElementState.Active;
		}

		/// <summary>
		/// Deactivates the specified element.
		/// </summary>
		/// <param name="state">TaskElementState value to transform.</param>
		public static TaskElementState Deactivate(this TaskElementState state)
		{
			return state & ~TaskElementState.Active;
		}

		/// <summary>
		/// Selects the specified element.
		/// </summary>
		/// <param name="state">TaskElementState value to transform.</param>
		public static TaskElementState Select(this TaskElementState state)
		{
			return state | TaskElementState.Selected;
		}

		/// <summary>
		/// Deselects the specified element.
		/// </summary>
		/// <param name="state">TaskElementState value to transform.</param>
		public static TaskElementState Deselect(this TaskElementState state)
		{
			return state & ~TaskElementState.Selected;
		}

		/// <summary>
		/// Ensures that the element is active.
		/// </summary>
		/// <param name="state">TaskElementState value to check.</param>
		public static bool IsActive(this TaskElementState state)
		{
			return (state & TaskElementState.Active) == TaskElementState.Active;
		}

		/// <summary>
		/// Ensures that the element is selected.
		/// </summary>
		/// <param name="state">TaskElementState value to check.</param>
		public static bool IsSelected(this TaskElementState state)
		{
			return (state & TaskElementState.Selected) == TaskElementState.Selected;
		}
#endif
	}
}
