using System;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    /// <summary>
    /// Event args for generic events. Required to compare old/new value
    /// </summary>
    public class ObjectChangedEventArgs<T> : EventArgs
    {
        /// <summary>
        /// Holds both values so handlers can deactivate the old value and activate the new one;
        /// either may be null.
        /// </summary>
        private T _oldValue;
        private T _newValue;

        public ObjectChangedEventArgs(T oldValue, T newValue)
        {
            _oldValue = oldValue;
            _newValue = newValue;
        }

        public T OldValue
        {
            get { return _oldValue; }
        }

        public T NewValue
        {
            get { return _newValue; }
        }
    }
}
