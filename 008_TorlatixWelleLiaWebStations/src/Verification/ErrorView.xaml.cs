/*
 * Shows the document's rules as a vertical list of RuleTextBox controls. Four toggle buttons
 * filter rule, format, assembling and unmatched errors, and a count is shown for each category.
 * Initialize must supply the document before CreateRuleControls or UpdateView run, since both
 * iterate its rules. Toggling a filter updates the matching Show property, asks every RuleTextBox
 * to refresh its description, then scrolls to the top after a short delay. A separate ScrollBar
 * drives the ScrollViewer, and _scrollFactor keeps the relative position across layout changes;
 * those hooks live only between Loaded and Unloaded.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Threading;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class ErrorView : UserControl
	{
		/// <summary>
		/// In the designer no handlers are attached and the toggles keep their default state.
		/// </summary>
		public ErrorView()
		{
			InitializeComponent();

			if( App.IsNotDesigner() )
			{
				initButtons();
				Loaded += errorViewLoaded;
			}
		}

		public void Initialize( VerificationDocument document )
		{
			Assertions.ArgumentNotNull( document != null );
			_document = document;
		}

#region Rule Filter

		/// <summary>
		/// Setting this from outside also flips the toggle button, whose handler then reassigns the
		/// same value and refreshes the rule descriptions. When set from the handler, the button
		/// already matches, so no further event fires.
		/// </summary>
		public bool ShowRuleErrors
		{
			get { return _showRuleErrors; }
			set
			{
				_showRuleErrors = value;
				RuleErrorToggleButton.IsChecked = value;
				RuleErrorBorder.BorderBrush = ( value ) ? App.GetXamlBrush( "ErrorFilterBrush" ) : ColorTools.TransparentBrush;
				ToolTipService.SetToolTip( RuleErrorToggleButton, ( value ) ? StrRes.HideRuleErrors : StrRes.ShowRuleErrors );
			}
		}

		/// <summary>
		/// Same pattern as ShowRuleErrors, for format errors.
		/// </summary>
		public bool ShowFormatErrors
		{
			get { return _showFormatErrors; }
			set
			{
				_showFormatErrors = value;
				FormatErrorToggleButton.IsChecked = value;
				FormatErrorBorder.BorderBrush = ( value ) ? App.GetXamlBrush( "ErrorFilterBrush" ) : ColorTools.TransparentBrush;
				ToolTipService.SetToolTip( FormatErrorToggleButton, ( value ) ? StrRes.HideFormatErrors : StrRes.ShowFormatErrors );
			}
		}

		/// <summary>
		/// Pairs with AssemblingErrorCountTextBlock, which UpdateView fills with the
		/// KeyFieldValueMismatch count.
		/// </summary>
		public bool ShowAssemblingErrors
		{
			get { return _showAssemblingErrors; }
			set
			{
				_showAssemblingErrors = value;
				AssemblingErrorToggleButton.IsChecked = value;
				AssemblingErrorBorder.BorderBrush = ( value ) ? App.GetXamlBrush( "ErrorFilterBrush" ) : ColorTools.TransparentBrush;
				ToolTipService.SetToolTip( AssemblingErrorToggleButton, ( value ) ? StrRes.HideAssemblingErrors : StrRes.ShowAssemblingErrors );
			}
		}

		/// <summary>
		/// Same pattern, for UnmatchedRegionRule errors.
		/// </summary>
		public bool ShowUnmatchedErrors
		{
			get { return _showUnmatchedErrors; }
			set
			{
				_showUnmatchedErrors = value;
				UnmatchedErrorToggleButton.IsChecked = value;
				UnmatchedErrorBorder.BorderBrush = ( value ) ? App.GetXamlBrush( "ErrorFilterBrush" ) : ColorTools.TransparentBrush;
				ToolTipService.SetToolTip( UnmatchedErrorToggleButton, ( value ) ? StrRes.HideUnmatchedErrors : StrRes.ShowUnmatchedErrors );
			}
		}

#endregion

		/// <summary>
		/// Adds one RuleTextBox per rule in document order and gives each box this view.
		/// </summary>
		public void CreateRuleControls()
		{
			foreach( RuleBase rule in _document.Rules )
			{
				RuleTextBox ruleText = new RuleTextBox( rule, this );
				FieldControl.SetControlFontSize( ruleText, null );
				ErrorsPanel.Children.Add( ruleText );
			}
		}

		/// <summary>
		/// Counts only rules that have errors and returns true if any exist. For example, 2 common,
		/// 1 merge-changes and 1 format error display 3 and 1, and the method returns true.
		/// </summary>
		public bool UpdateView()
		{
			int commonRuleErrorCount = 0;
			int formatRuleErrorCount = 0;
			int mismatchRuleErrorCount = 0;
			int unmatchedRuleErrorCount = 0;

			foreach( RuleBase rule in _document.Rules )
			{
				if( !rule.HasError )
					continue;

				switch( rule.Type )
				{
					case RuleType.CommonRule:
					// Merge-changes errors share the common rule counter.
					case RuleType.MergeChangesRule:
						commonRuleErrorCount++;
						break;
					case RuleType.FormatRule:
						formatRuleErrorCount++;
						break;
					case RuleType.KeyFieldValueMismatch:
						mismatchRuleErrorCount++;
						break;
					case RuleType.UnmatchedRegionRule:
						unmatchedRuleErrorCount++;
						break;
					default:
						// Any other rule type fails the assertion.
						Assertions.OperationValid( false );
						break;
				}
			}

			RuleErrorCountTextBlock.Text = commonRuleErrorCount.ToString();
			FormatErrorCountTextBlock.Text = formatRuleErrorCount.ToString();
			AssemblingErrorCountTextBlock.Text = mismatchRuleErrorCount.ToString();
			UnmatchedErrorCountTextBlock.Text = unmatchedRuleErrorCount.ToString();

			return commonRuleErrorCount + formatRuleErrorCount + mismatchRuleErrorCount + unmatchedRuleErrorCount > 0;
		}

		/// <summary>
		/// Subscribing before setting IsChecked to true makes each Checked handler run once. That
		/// sets the Show property, highlight and tooltip, so every category starts shown.
		/// </summary>
		private void initButtons()
		{
			RuleErrorToggleButton.Checked		+= ruleErrorButtonToggled;
			RuleErrorToggleButton.Unchecked		+= ruleErrorButtonToggled;
			RuleErrorToggleButton.IsChecked		= true;

			FormatErrorToggleButton.Checked		+= formatErrorButtonToggled;
			FormatErrorToggleButton.Unchecked	+= formatErrorButtonToggled;
			FormatErrorToggleButton.IsChecked	= true;

			AssemblingErrorToggleButton.Checked		+= assemblingErrorButtonToggled;
			AssemblingErrorToggleButton.Unchecked	+= assemblingErrorButtonToggled;
			AssemblingErrorToggleButton.IsChecked	= true;

			UnmatchedErrorToggleButton.Checked		+= unmatchedErrorButtonToggled;
			UnmatchedErrorToggleButton.Unchecked	+= unmatchedErrorButtonToggled;
			UnmatchedErrorToggleButton.IsChecked	= true;
		}

		private void ruleErrorButtonToggled( object sender, RoutedEventArgs e )
		{
			ShowRuleErrors = RuleErrorToggleButton.IsChecked.Value;
			updateRuleDescriptions();
		}

		private void formatErrorButtonToggled( object sender, RoutedEventArgs e )
		{
			ShowFormatErrors = FormatErrorToggleButton.IsChecked.Value;
			updateRuleDescriptions();
		}

		private void assemblingErrorButtonToggled( object sender, RoutedEventArgs e )
		{
			ShowAssemblingErrors = AssemblingErrorToggleButton.IsChecked.Value;
			updateRuleDescriptions();
		}

		private void unmatchedErrorButtonToggled( object sender, RoutedEventArgs e )
		{
			ShowUnmatchedErrors = UnmatchedErrorToggleButton.IsChecked.Value;
			updateRuleDescriptions();
		}

		private void errorViewLoaded( object sender, RoutedEventArgs e )
		{
			Unloaded += errorViewUnloaded;
			ErrorViewScrollBar.ValueChanged += errorViewScrollBarValueChanged;
			ErrorViewScrollBar.MouseWheel += errorViewMouseWheel;
			ErrorViewScroll.LayoutUpdated += errorViewLayoutUpdated;
			// Passing true lets the wheel handler run even after the ScrollViewer has marked the
			// event handled.
			ErrorViewScroll.AddHandler( MouseWheelEvent, new MouseWheelEventHandler( errorViewMouseWheel ), true );
			App.CurrentUserSettings.FieldTextSizeChanged += fieldTextSizeChanged;
		}

		private void errorViewUnloaded( object sender, RoutedEventArgs e )
		{
			App.CurrentUserSettings.FieldTextSizeChanged -= fieldTextSizeChanged;
			Unloaded -= errorViewUnloaded;
			ErrorViewScrollBar.ValueChanged -= errorViewScrollBarValueChanged;
			ErrorViewScrollBar.MouseWheel -= errorViewMouseWheel;
			ErrorViewScroll.LayoutUpdated -= errorViewLayoutUpdated;
			// A new delegate for the same method and target compares equal, so this removes the
			// handler added on Loaded.
			ErrorViewScroll.RemoveHandler( MouseWheelEvent, new MouseWheelEventHandler( errorViewMouseWheel ) );

			// Assumes every child of ErrorsPanel is a RuleTextBox, as CreateRuleControls adds
			// them.
			foreach( RuleTextBox ruleText in ErrorsPanel.Children )
				ruleText.Clear();
		}

		/// <summary>
		/// Reapplies the current font size to each rule box and to its error field text blocks.
		/// </summary>
		private void fieldTextSizeChanged( object sender, EventArgs e )
		{
			foreach( RuleTextBox ruleText in ErrorsPanel.Children )
			{
				FieldControl.SetControlFontSize( ruleText, null );

				foreach( TextBlock errorField in ruleText.ErrorFields )
					FieldControl.SetControlFontSize( errorField, null, false );
			}
		}

		private void updateRuleDescriptions()
		{
			foreach( RuleTextBox ruleTextBox in ErrorsPanel.Children )
				ruleTextBox.UpdateDescription();

			scrollToTop();
		}

		private void scrollToTop()
		{
			// Delay scrolling, because without it, the scrolling limits calculated incorrectly.
			DispatcherTimer timer = new DispatcherTimer();
			// Each call creates its own one-shot timer of 100 ms.
			timer.Interval = TimeSpan.FromMilliseconds( 100 );
			timer.Tick += scrollTimerTicked;
			timer.Start();
		}

		private void scrollTimerTicked( object sender, EventArgs e )
		{
			DispatcherTimer timer = (DispatcherTimer)sender;
			// Stopping and unhooking makes the timer fire once. Resetting _scrollFactor keeps the
			// next layout pass from restoring the old position.
			timer.Stop();
			timer.Tick -= scrollTimerTicked;
			_scrollFactor = 0;
			ErrorViewScrollBar.Value = 0;
			ErrorViewScroll.ScrollToVerticalOffset( 0 );
		}

		private void errorViewScrollBarValueChanged( object sender, RoutedPropertyChangedEventArgs<double> e )
		{
			// The guard avoids division by zero. For example, Value 150 with Maximum 600 stores a
			// factor of 0.25.
			if( ErrorViewScrollBar.Maximum > 0 )
			{
				ErrorViewScroll.ScrollToVerticalOffset( ErrorViewScrollBar.Value );
				_scrollFactor = ErrorViewScrollBar.Value / ErrorViewScrollBar.Maximum;
			}
		}

		private void errorViewMouseWheel( object sender, MouseWheelEventArgs e )
		{
			if( ErrorViewScrollBar.Visibility == Visibility.Visible )
				ErrorViewScrollBar.Value -= e.Delta * ErrorViewScrollBar.SmallChange / 120;
		}

		private void errorViewLayoutUpdated( object sender, EventArgs e )
		{
			// While scrolling to Error in view, layout updated after value changed fired in ScrollBar (and change scrollFactor)...
			if( ErrorViewScrollBar.Maximum > 0 )
			{
				// Reapplies the stored fraction to the new Maximum. For example, factor 0.25 with
				// Maximum grown to 800 gives offset 200. Setting Value then raises ValueChanged,
				// which recomputes the same factor.
				ErrorViewScroll.ScrollToVerticalOffset( _scrollFactor * ErrorViewScrollBar.Maximum );
				ErrorViewScrollBar.Value = _scrollFactor * ErrorViewScrollBar.Maximum;
			}
		}

		private VerificationDocument _document;

		private bool _showRuleErrors;
		private bool _showFormatErrors;
		private bool _showAssemblingErrors;
		private bool _showUnmatchedErrors;

		/// <summary>
		/// Scroll bar Value divided by Maximum at the last scroll, or 0 after scrolling to the top.
		/// </summary>
		private double _scrollFactor;
	}
}
