/*
 * Two small holders whose values are fixed at construction and exposed only through getters. One
 * is event data carrying a verification object's old and new state. The other pairs a page
 * identifier with a rectangle locating an object on that page.
 */
using System;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    /// <summary>
    /// Both states are stored as given; nothing here checks that they differ.
    /// </summary>
    public class ObjectStateChangedEventArgs : EventArgs
    {
        private VerificationObjectState _oldState;
        private VerificationObjectState _newState;

        public ObjectStateChangedEventArgs(VerificationObjectState oldState, VerificationObjectState newState)
        {
            _oldState = oldState;
            _newState = newState;
        }

        public VerificationObjectState OldState
        {
            get
            {
                return _oldState;
            }
        }

        public VerificationObjectState NewState
        {
            get
            {
                return _newState;
            }
        }
    }

    /// <summary>
    /// Keeps information about page ID and coordinates of some object.
    /// </summary>
    public class ObjectRectangle
    {
        private string _pageId;
        /// <summary>
        /// Rect is a struct, so the stored coordinates are a copy that cannot be changed through
        /// this object.
        /// </summary>
        private Rect _coordinates;

        public ObjectRectangle(string pageId, Rect coordinates)
        {
            _pageId = pageId;
            _coordinates = coordinates;
        }

        public string PageId
        {
            get
            {
                return _pageId;
            }
        }

        public Rect Coordinates
        {
            get
            {
                return _coordinates;
            }
        }
    }
}
