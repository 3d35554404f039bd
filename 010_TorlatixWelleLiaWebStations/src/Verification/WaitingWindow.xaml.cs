using System;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Окно ожидания.
    /// </summary>
    public partial class WaitingWindow : ChildWindow
    {
        // Создается модальное окно с сообщением.
        public WaitingWindow(string message)
        {
            // Initializing Silverlight control.
            InitializeComponent();
            // Выдаем сообщение.
            _messageTextBlock.Text = message;
        }

        /// <summary>
        /// Puts back the arrow cursor when the wait ends, for any way the window closes.
        /// </summary>
        protected override void OnClosed(EventArgs e)
        {
            Cursor = Cursors.Arrow;
            base.OnClosed(e);
        }
    }
}
