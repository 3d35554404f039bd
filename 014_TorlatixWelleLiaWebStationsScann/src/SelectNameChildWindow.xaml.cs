/*
 * Asks for a name and accepts it only if it is not already in the supplied item collection, is at
 * most 90 characters long and contains none of the forbidden characters. A rejected name shows a
 * message and keeps the dialog open. NewValue holds the accepted name, or an empty string after
 * Cancel. Callers must check it, since both buttons close with DialogResult true. A keyboard
 * shortcut enum is declared alongside.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.Scanning
{
    public enum Shortcut
    {
        CtrlA,
        CtrlAltS,
        CtrlAltO,
        CtrlAltU,
        Backspace,
        Delete,
        Down,
        CtrlDown,
        ShiftDown,
        Home,
        ShiftHome,
        End,
        ShiftEnd,
        Enter,
        CtrlEnter,
        ShiftEnter,
        CtrlAltF,
        F2,
        CtrlAltI,
        Insert,
        Left,
        CtrlLeft,
        ShiftLeft,
        PageDown,
        PageUp,
        Right,
        ShiftRight,
        CtrlRight,
        Space,
        CtrlAltT,
        Up,
        CtrlUp,
        ShiftUp,
    }

    public partial class SelectNameChildWindow : ChildWindow
    {
        private ItemCollection items;
        private string value = "";

        public SelectNameChildWindow(string name, ItemCollection _items)
        {
            InitializeComponent();

            this.items = _items;
            Value.Text = name;
        }

        public string NewValue
        {
            get { return value; }
        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            if (items.Contains(Value.Text))
            {
                MessageBoxChildWindow messageBox = new MessageBoxChildWindow(StringRes.NameAlreadyUsed, false, false);
                messageBox.Show();
                return;
            }
            // A 90-character name passes the length check and a 91-character name fails it.
            if (Value.Text.Length > 90 || Value.Text.IndexOfAny("\\|/?\"[]:;*<>".ToCharArray()) >= 0)
            {
                MessageBoxChildWindow messageBox = new MessageBoxChildWindow(StringRes.InvalidName, false, false);
                messageBox.Show();
                return;
            }
            value = Value.Text;
            DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            value = "";
            DialogResult = true;
        }

        private void Value_TextChanged(object sender, TextChangedEventArgs e)
        {
            // OK stays disabled while the box is empty, so an empty name never reaches the checks.
            this.OkButton.IsEnabled = (this.Value.Text.Length > 0);
        }
    }
}
