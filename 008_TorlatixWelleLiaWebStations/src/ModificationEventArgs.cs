/*
 * Event data that holds a value from before and after a change; both are set once in the
 * constructor and can only be read.
 */
using System;

namespace Torlatix.WelleLia.WebStations
{
	public class ModificationEventArgs<T>: EventArgs
	{
		private T _oldValue;
		private T _newValue;

		public ModificationEventArgs(T oldValue, T newValue)
		{
			_oldValue = oldValue;
			_newValue = newValue;
		}

		public T OldValue
		{
			get
			{
				return _oldValue;
			}
		}

		public T NewValue
		{
			get
			{
				return _newValue;
			}
		}
	}
}
