// Compile-level stand-in for the Silverlight Toolkit's System.Windows.Controls.AutoCompleteBox (an editable text box
// with a drop-down of suggestions filtered by the typed prefix). Built on WPF's editable ComboBox: Text, ItemsSource,
// ItemTemplate and IsDropDownOpen are the ComboBox's; TextChanged is raised whenever the edited text changes.
// Added by the 008 Verification app (BatchPropertiesChildWindow, DocumentPropertiesChildWindow).
using System.Windows.Controls.Primitives;

namespace System.Windows.Controls
{
    public class AutoCompleteBox : ComboBox
    {
        public static readonly DependencyProperty ValueMemberPathProperty =
            DependencyProperty.Register("ValueMemberPath", typeof(string), typeof(AutoCompleteBox), new PropertyMetadata(null));

        public static readonly DependencyProperty MinimumPrefixLengthProperty =
            DependencyProperty.Register("MinimumPrefixLength", typeof(int), typeof(AutoCompleteBox), new PropertyMetadata(1));

        public AutoCompleteBox()
        {
            IsEditable = true;
            IsTextSearchEnabled = true;
            AddHandler(TextBoxBase.TextChangedEvent, new TextChangedEventHandler((sender, e) => OnTextChanged(e)));
        }

        /// <summary>The item property whose value the text box shows and matches.</summary>
        public string ValueMemberPath
        {
            get { return (string)GetValue(ValueMemberPathProperty); }
            set { SetValue(ValueMemberPathProperty, value); TextSearch.SetTextPath(this, value); }
        }

        /// <summary>How many characters must be typed before the suggestions open.</summary>
        public int MinimumPrefixLength
        {
            get { return (int)GetValue(MinimumPrefixLengthProperty); }
            set { SetValue(MinimumPrefixLengthProperty, value); }
        }

        public event RoutedEventHandler TextChanged;

        protected virtual void OnTextChanged(RoutedEventArgs e)
        {
            RoutedEventHandler handler = TextChanged;
            if (handler != null)
            {
                handler(this, e);
            }
        }
    }
}
