/*
 * Shows a verification document's rules as a stacked list of RuleTextBox controls, with four
 * toggle buttons that filter rule, format, assembling and unmatched errors, and a count for each
 * kind. Initialize must supply the document before CreateRuleControls or UpdateView runs, because
 * both read its Rules. Toggling a filter updates the matching Show property, asks every rule box
 * to refresh its description, then schedules a scroll to the top. A separate ScrollBar drives the
 * ScrollViewer, and the shared _scrollFactor keeps the relative position when the layout changes.
 * Handlers are attached on Loaded and detached on Unloaded.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Threading;
using Torlatix.WelleLia.WebStations.Verification.SL;
using Torlatix.WelleLia.WebStations.Verification.SL.Rules;
using Torlatix.WelleLia.WebStations.Verification.SL.Tools.GraphicsTools;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class ErrorView : UserControl
	{
	    /// <summary>
	    /// Null until Initialize runs, so CreateRuleControls and UpdateView throw if they are
	    /// called before it.
	    /// </summary>
	    VerificationDocument _document;
	    bool _showRuleErrors;
        bool _showFormatErrors;
        bool _showAssemblingErrors;
	    bool _showUnmatchedErrors;
	    /// <summary>
	    /// Scroll position as the fraction Value/Maximum, e.g. Value 150 of Maximum 300 stores 0.5,
	    /// which errorViewLayoutUpdated reapplies after Maximum changes.
	    /// </summary>
	    double _scrollFactor;

        public ErrorView()
		{
			InitializeComponent();
            // Only when App.IsNotDesigner returns true are the buttons hooked up and the Loaded
            // handler attached.
            if (App.IsNotDesigner())
            {
                initButtons();
                Loaded += errorViewLoaded;
            }
        }

	    public void Initialize(VerificationDocument document)
	    {
	        Assertions.ArgumentNotNull(document != null);
	        _document = document;
	    }

	    /// <summary>
	    /// The setter also sets the button's IsChecked. When that changes the value, the button
	    /// raises Checked or Unchecked, and ruleErrorButtonToggled writes the same value back and
	    /// refreshes the descriptions, so an outside change refreshes the list as well.
	    /// </summary>
	    public bool ShowRuleErrors
	    {
            get { return _showRuleErrors; }
            set
            {
                _showRuleErrors = value;
                RuleErrorToggleButton.IsChecked = value;
                // The filter brush frames an active filter, and the transparent brush hides the
                // frame when the filter is off.
                RuleErrorBorder.BorderBrush = value ? App.GetXamlBrush("ErrorFilterBrush") : ColorTools.TransparentBrush;
                ToolTipService.SetToolTip(RuleErrorToggleButton, value ? StrRes.HideRuleErrors : StrRes.ShowRuleErrors);
            }
	    }

        /// <summary>
        /// Follows the same pattern as ShowRuleErrors, for format errors.
        /// </summary>
        public bool ShowFormatErrors
        {
            get { return _showFormatErrors; }
            set
            {
                _showFormatErrors = value;
                FormatErrorToggleButton.IsChecked = value;
                FormatErrorBorder.BorderBrush = value ? App.GetXamlBrush("ErrorFilterBrush") : ColorTools.TransparentBrush;
                ToolTipService.SetToolTip(FormatErrorToggleButton, value ? StrRes.HideFormatErrors : StrRes.ShowFormatErrors);
            }
        }

        /// <summary>
        /// Follows the same pattern as ShowRuleErrors, for assembling errors.
        /// </summary>
        public bool ShowAssemblingErrors
        {
            get { return _showAssemblingErrors; }
            set
            {
                _showAssemblingErrors = value;
                AssemblingErrorToggleButton.IsChecked = value;
                AssemblingErrorBorder.BorderBrush = value ? App.GetXamlBrush("ErrorFilterBrush") : ColorTools.TransparentBrush;
                ToolTipService.SetToolTip(AssemblingErrorToggleButton, value ? StrRes.HideAssemblingErrors : StrRes.ShowAssemblingErrors);
            }
        }

        /// <summary>
        /// Follows the same pattern as ShowRuleErrors, for unmatched errors.
        /// </summary>
        public bool ShowUnmatchedErrors
        {
            get { return _showUnmatchedErrors; }
            set
            {
                _showUnmatchedErrors = value;
                UnmatchedErrorToggleButton.IsChecked = value;
                UnmatchedErrorBorder.BorderBrush = value ? App.GetXamlBrush("ErrorFilterBrush") : ColorTools.TransparentBrush;
                ToolTipService.SetToolTip(UnmatchedErrorToggleButton, value ? StrRes.HideUnmatchedErrors : StrRes.ShowUnmatchedErrors);
            }
        }

	    /// <summary>
	    /// Adds one RuleTextBox per rule in document order, including rules without errors. The
	    /// panel is not cleared first, so each call appends another full set.
	    /// </summary>
	    public void CreateRuleControls()
	    {
            foreach (RuleBase rule in _document.Rules)
	        {
	            RuleTextBox textBox = new RuleTextBox(rule, this);
                // Applies the same sizing that fieldTextSizeChanged reapplies later.
                FieldControl.SetControlFontSize(textBox, null);
                ErrorsPanel.Children.Add(textBox);
	        }
	    }

        /// <summary>
        /// Counts only the rules with HasError, writes the four counts and returns true if any is
        /// above zero. CommonRule and MergeChangesRule both count as rule errors, e.g. two common
        /// errors and one format error display 2, 1, 0, 0 and return true.
        /// </summary>
        public bool UpdateView()
        {
            int ruleErrorCount = 0, formatErrorCount = 0, assemblingErrorCount = 0, unmatchedErrorCount = 0;
            foreach (RuleBase rule in _document.Rules)
            {
                if (rule.HasError)
                {
                    switch (rule.Type)
                    {
                        case RuleType.CommonRule:
                        case RuleType.MergeChangesRule:
                            ruleErrorCount++;
                            break;
                        case RuleType.FormatRule:
                            formatErrorCount++;
                            break;
                        case RuleType.KeyFieldValueMismatch:
                            assemblingErrorCount++;
                            break;
                        case RuleType.UnmatchedRegionRule:
                            unmatchedErrorCount++;
                            break;
                        default:
                            // A RuleType outside the four handled kinds is counted nowhere and is
                            // reported through the assertion.
                            Assertions.OperationValid(false);
                            break;
                    }
                }
            }
            RuleErrorCountTextBlock.Text = ruleErrorCount.ToString();
            FormatErrorCountTextBlock.Text = formatErrorCount.ToString();
            AssemblingErrorCountTextBlock.Text = assemblingErrorCount.ToString();
            UnmatchedErrorCountTextBlock.Text = unmatchedErrorCount.ToString();
            return (ruleErrorCount + formatErrorCount + assemblingErrorCount + unmatchedErrorCount) > 0;
        }
        
        void errorViewLoaded(object sender, RoutedEventArgs e)
        {
            // Pairs with errorViewUnloaded, which removes each handler added here, so repeated
            // load and unload cycles do not stack subscriptions.
            Unloaded += errorViewUnloaded;
            ErrorViewScrollBar.ValueChanged += errorViewScrollBarValueChanged;
            ErrorViewScrollBar.MouseWheel += errorViewMouseWheel;
            ErrorViewScroll.LayoutUpdated += errorViewLayoutUpdated;
            // Passing true as handledEventsToo makes the handler run even when the ScrollViewer
            // has already marked the wheel event handled.
            ErrorViewScroll.AddHandler(MouseWheelEvent, new MouseWheelEventHandler(errorViewMouseWheel), true);
            App.CurrentUserSettings.FieldTextSizeChanged += fieldTextSizeChanged;
        }

        void errorViewUnloaded(object sender, RoutedEventArgs e)
        {
            App.CurrentUserSettings.FieldTextSizeChanged -= fieldTextSizeChanged;
            Unloaded -= errorViewUnloaded;
            ErrorViewScrollBar.ValueChanged -= errorViewScrollBarValueChanged;
            ErrorViewScrollBar.MouseWheel -= errorViewMouseWheel;
            ErrorViewScroll.LayoutUpdated -= errorViewLayoutUpdated;
            // The new delegate has the same target and method as the one that was added, so it
            // compares equal and the removal succeeds.
            ErrorViewScroll.RemoveHandler(MouseWheelEvent, new MouseWheelEventHandler(errorViewMouseWheel));
            // Each child is cast to RuleTextBox, so the panel must hold nothing else.
            foreach (RuleTextBox textBlock in ErrorsPanel.Children)
                textBlock.Clear();
        }

        /// <summary>
        /// Reapplies the font size to each rule box and to each of its ErrorFields text blocks,
        /// passing false as the third argument for those blocks.
        /// </summary>
        void fieldTextSizeChanged(object sender, EventArgs e)
        {
            foreach (RuleTextBox ruleTextBox in ErrorsPanel.Children)
            {
                FieldControl.SetControlFontSize(ruleTextBox, null);
                foreach (TextBlock errorField in ruleTextBox.ErrorFields)
                    FieldControl.SetControlFontSize(errorField, null, false);
            }
        }

        /// <summary>
        /// Both Checked and Unchecked go to the same handler. Setting IsChecked to true afterwards
        /// raises Checked, so all four Show properties start true.
        /// </summary>
        void initButtons()
        {
            RuleErrorToggleButton.Checked += ruleErrorButtonToggled;
            RuleErrorToggleButton.Unchecked += ruleErrorButtonToggled;
            RuleErrorToggleButton.IsChecked = true;
            FormatErrorToggleButton.Checked += formatErrorButtonToggled;
            FormatErrorToggleButton.Unchecked += formatErrorButtonToggled;
            FormatErrorToggleButton.IsChecked = true;
            AssemblingErrorToggleButton.Checked += assemblingErrorButtonToggled;
            AssemblingErrorToggleButton.Unchecked += assemblingErrorButtonToggled;
            AssemblingErrorToggleButton.IsChecked = true;
            UnmatchedErrorToggleButton.Checked += unmatchedErrorButtonToggled;
            UnmatchedErrorToggleButton.Unchecked += unmatchedErrorButtonToggled;
            UnmatchedErrorToggleButton.IsChecked = true;
        }

        void ruleErrorButtonToggled(object sender, RoutedEventArgs e)
        {
            // IsChecked is a nullable bool, and .Value throws if the button ever reaches the null
            // state.
            ShowRuleErrors = RuleErrorToggleButton.IsChecked.Value;
            updateRuleDescriptions();
        }

        void formatErrorButtonToggled(object sender, RoutedEventArgs e)
        {
            ShowFormatErrors = FormatErrorToggleButton.IsChecked.Value;
            updateRuleDescriptions();
        }

        void assemblingErrorButtonToggled(object sender, RoutedEventArgs e)
        {
            ShowAssemblingErrors = AssemblingErrorToggleButton.IsChecked.Value;
            updateRuleDescriptions();
        }

        void unmatchedErrorButtonToggled(object sender, RoutedEventArgs e)
        {
            ShowUnmatchedErrors = UnmatchedErrorToggleButton.IsChecked.Value;
            updateRuleDescriptions();
        }

        void updateRuleDescriptions()
        {
            foreach (RuleTextBox textBox in ErrorsPanel.Children)
                textBox.UpdateDescription();
            // Every filter change starts a fresh reset, even when the visible list ends up
            // unchanged.
            scrollToTop();
        }

        void scrollToTop()
        {
            // Each call creates its own timer, so quick repeated toggles queue several resets.
            // Each reset sets the offset to zero on the dispatcher once at least 100 ms have
            // passed.
            DispatcherTimer timer = new DispatcherTimer();
            timer.Interval = TimeSpan.FromMilliseconds(100);
            timer.Tick += scrollTimerTicked;
            timer.Start();
        }

        void scrollTimerTicked(object sender, EventArgs e)
        {
            // The timer stops and unhooks itself, so it fires only once.
            DispatcherTimer timer = (DispatcherTimer)sender;
            timer.Stop();
            timer.Tick -= scrollTimerTicked;
            // The factor is cleared first so that errorViewLayoutUpdated does not restore the old
            // position afterwards.
            _scrollFactor = 0;
            ErrorViewScrollBar.Value = 0;
            ErrorViewScroll.ScrollToVerticalOffset(0);
        }

        void errorViewScrollBarValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            // A Maximum of 0 is skipped, which also avoids dividing by zero. For example, Value 40
            // of Maximum 200 moves the viewer to 40 and stores 0.2.
            if (ErrorViewScrollBar.Maximum > 0)
            {
                ErrorViewScroll.ScrollToVerticalOffset(ErrorViewScrollBar.Value);
                _scrollFactor = ErrorViewScrollBar.Value/ErrorViewScrollBar.Maximum;
            }
        }

        void errorViewMouseWheel(object sender, MouseWheelEventArgs e)
        {
            // One wheel notch reports Delta 120, so one notch up subtracts one SmallChange. The
            // scroll bar clamps Value to its range.
            if (ErrorViewScrollBar.Visibility == Visibility.Visible)
                ErrorViewScrollBar.Value -= (e.Delta*ErrorViewScrollBar.SmallChange)/120;
        }

        void errorViewLayoutUpdated(object sender, EventArgs e)
        {
            if (ErrorViewScrollBar.Maximum > 0)
            {
                // Rescales the stored fraction to the new Maximum, e.g. factor 0.5 when Maximum
                // grows from 300 to 500 gives offset 250. Setting Value then raises ValueChanged,
                // which stores the same fraction again.
                ErrorViewScroll.ScrollToVerticalOffset(_scrollFactor * ErrorViewScrollBar.Maximum);
                ErrorViewScrollBar.Value = _scrollFactor * ErrorViewScrollBar.Maximum;
            }
        }
    }

    /// <summary>
    /// Returns Visible for a positive double and Collapsed for zero or a negative value. The value
    /// is unboxed as a double, so any other type throws.
    /// </summary>
    public class ScrollBarVisibilityConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if ((double)value > 0)
                return Visibility.Visible;
            return Visibility.Collapsed;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Without ConvertBack the converter supports only one-way bindings.
            throw new NotSupportedException();
        }
    }
}
