namespace Torlatix.WelleLia.WebStations.DataVerification
{
    using System;
    using System.Windows.Controls;

    /// <summary>
    /// Check state has been changed event arguments.
    /// </summary>
    public class CheckChangedEventArgs : EventArgs
    {
        private CheckmarkControl _trigger;
        private bool _shouldUncheckTheOthers;

        /// <summary>
        /// Initializes a new instance of the CheckChangedEventArgs class with required parameters.
        /// </summary>
        /// <param name="trigger">An checkmark which caused the CheckChanged event.</param>
        /// <param name="shouldUncheckTheOthers">A bool value which indicates whether all the other
        /// checkmarks of an owner of the <paramref name="trigger"/> should 
        /// uncheck themselves.</param>
        public CheckChangedEventArgs(CheckmarkControl trigger, bool shouldUncheckTheOthers)
        {
            // The trigger is required, because handlers use it to find its owner and the other
            // checkmarks.
            Assertions.ArgumentNotNull(trigger != null);

            _trigger = trigger;
            // Both values are set only here and exposed read-only, so the arguments cannot change
            // while the event is passed on.
            _shouldUncheckTheOthers = shouldUncheckTheOthers;
        }

        /// <summary>
        /// A checkmark which caused the CheckChanged event.
        /// </summary>
        public CheckmarkControl Trigger
        {
            get 
            {
                return _trigger;
            }
        }

        /// <summary>
        /// A value which indicates whether all the other checkmarks of 
        /// an owner of the <see cref="Trigger" />should uncheck themselves.
        /// </summary>
        public bool ShouldUncheckTheOthers
        {
            get 
            {
                return _shouldUncheckTheOthers;
            }
        }
    }
}
