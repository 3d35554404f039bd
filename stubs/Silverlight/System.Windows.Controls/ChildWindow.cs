// Compile-level stand-in for the Silverlight SDK's System.Windows.Controls.ChildWindow (a modal dialog shown over
// the plug-in's root visual). Nothing is drawn here: Show() opens the window, Close() closes it and raises
// Closing/Closed as the SDK does; setting DialogResult closes the window.
// Other helpers (005, 008, 009 apps) may add missing members here with small edits.
using System;
using System.ComponentModel;
using System.Windows;

namespace System.Windows.Controls
{
    /// <summary>
    /// HasCloseButton and OverlayOpacity are only stored and read back in this stub, whereas in
    /// Silverlight they show or hide the window's close button and set the opacity of the overlay
    /// drawn behind the window.
    /// </summary>
    public class ChildWindow : ContentControl
    {
        private bool _isOpen;
        private bool? _dialogResult;

        public static readonly DependencyProperty TitleProperty =
            DependencyProperty.Register("Title", typeof(object), typeof(ChildWindow), new PropertyMetadata(null));

        public static readonly DependencyProperty HasCloseButtonProperty =
            DependencyProperty.Register("HasCloseButton", typeof(bool), typeof(ChildWindow), new PropertyMetadata(true));

        public static readonly DependencyProperty OverlayOpacityProperty =
            DependencyProperty.Register("OverlayOpacity", typeof(double), typeof(ChildWindow), new PropertyMetadata(1.0));

        public object Title
        {
            get { return GetValue(TitleProperty); }
            set { SetValue(TitleProperty, value); }
        }

        public bool HasCloseButton
        {
            get { return (bool)GetValue(HasCloseButtonProperty); }
            set { SetValue(HasCloseButtonProperty, value); }
        }

        public double OverlayOpacity
        {
            get { return (double)GetValue(OverlayOpacityProperty); }
            set { SetValue(OverlayOpacityProperty, value); }
        }

        public bool? DialogResult
        {
            get { return _dialogResult; }
            set
            {
                if (_dialogResult != value)
                {
                    _dialogResult = value;
                    Close();
                }
            }
        }

        public event EventHandler Closed;

        public event EventHandler<CancelEventArgs> Closing;

        public event EventHandler Opened;

        public void Show()
        {
            if (_isOpen)
                return;
            _isOpen = true;
            OnOpened();
        }

        public void Close()
        {
            if (!_isOpen)
                return;
            CancelEventArgs args = new CancelEventArgs();
            OnClosing(args);
            if (args.Cancel)
            {
                _dialogResult = null;
                return;
            }
            _isOpen = false;
            OnClosed(EventArgs.Empty);
        }

        protected virtual void OnOpened()
        {
            EventHandler handler = Opened;
            if (handler != null)
                handler(this, EventArgs.Empty);
        }

        protected virtual void OnClosing(CancelEventArgs e)
        {
            EventHandler<CancelEventArgs> handler = Closing;
            if (handler != null)
                handler(this, e);
        }

        protected virtual void OnClosed(EventArgs e)
        {
            EventHandler handler = Closed;
            if (handler != null)
                handler(this, e);
        }
    }
}
