/*
 * Builds a keyboard- and mouse-driven popup menu: a focusable UserControl holds a white, shadowed
 * Border around a vertical StackPanel, all hosted in a Popup. Callers pick one row style for the
 * menu's lifetime with the constructor flag, add command rows and separators, then call Show at a
 * point. Mouse hover and the Up/Down keys share selectedItemIndex, so only one row is highlighted
 * at a time. A click or Enter closes the popup, then invokes the delegate stored in the row's
 * TextBlock.Tag; the parameterized kind receives the row Border's Tag. Losing focus closes without
 * restoring focus, while keys and commands return focus to the control that had it when Show ran.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using System.Windows.Media.Effects;
using System.Windows.Media.Imaging;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public class PopupMenu
	{
		/// <summary>
		/// The flag is fixed for the menu's lifetime: it decides which AddCommand overloads are
		/// allowed (the others throw) and how many levels getTopParent climbs from a TextBlock to
		/// its row.
		/// </summary>
		public PopupMenu( bool _useChecks = false )
		{
			useChecks = _useChecks;

			layout = new UserControl();
			// IsTabStop lets layout.Focus() in Show take focus, which KeyDown and LostFocus depend
			// on.
			layout.IsTabStop = true;
			layout.LostFocus += new RoutedEventHandler( layout_LostFocus );
			layout.KeyDown += new System.Windows.Input.KeyEventHandler( layout_KeyDown );

			// Create the child object content.
			Border outLine = new Border();
			outLine.BorderBrush = new SolidColorBrush( borderColor );
			outLine.BorderThickness = new Thickness( 1 );

			panel = new StackPanel();
			outLine.Child = panel;

			outLine.Background = new SolidColorBrush( Colors.White );
			DropShadowEffect effectTitle = new DropShadowEffect();
			effectTitle.ShadowDepth = 3;
			effectTitle.Color = borderColor;
			outLine.Effect = effectTitle;

			layout.Content = outLine;

			// Tell the popup to display the child object.
			Popup = new Popup();
			// The shadow effect color reuses borderColor, so both are read from the field
			// initializer before the constructor body runs.
			Popup.Child = layout;
		}

		/// <summary>
		/// The popup is opened and laid out first so the Border's ActualWidth is measured before
		/// offsets are set. With topRight the menu's right edge sits at pt: pt.X = 300 and width
		/// 120 give HorizontalOffset 180. Otherwise its left edge sits at pt.
		/// </summary>
		public void Show( System.Windows.Point pt, bool topRight = true )
		{
			origin = pt;
			Popup.IsOpen = true;
			Popup.UpdateLayout();

			Popup.HorizontalOffset = origin.X;
			if (topRight)
				Popup.HorizontalOffset -= ( ( panel.Parent as Border ) as Border ).ActualWidth;

			Popup.VerticalOffset = origin.Y;

			// Remember previous focus
			prevFocus = FocusManager.GetFocusedElement() as Control;
			layout.Focus();
		}

		/// <summary>
		/// Before the popup has been shown and laid out, ActualWidth and ActualHeight are 0.
		/// </summary>
		public double GetWidth()
		{
			return ( panel.Parent as Border ).ActualWidth;
		}

		public double GetHeight()
		{
			return ( panel.Parent as Border ).ActualHeight;
		}

		public void Close( bool needRestoreFocus )
		{
			if (needRestoreFocus)
				restoreFocus();

			Popup.IsOpen = false;
		}

		public delegate void CommandVoidMethodDelegate();
		public delegate void CommandMethodDelegate( object param );

		/// <summary>
		/// A plain row is Border &gt; TextBlock; the delegate rides on TextBlock.Tag and the mouse
		/// handlers attach to the text itself.
		/// </summary>
		public void AddCommand( string commandName, CommandVoidMethodDelegate command )
		{
			if (useChecks)
				throw new ArgumentException( "" );

			Border border = new Border();
			border.BorderThickness = new Thickness( 1 );
			border.BorderBrush = new SolidColorBrush( Colors.Transparent );

			TextBlock text = new TextBlock();
			text.Margin = new Thickness( 10, 2, 10, 2 );
			text.FontSize = 12;
			text.FontFamily = new FontFamily( "Verdana" );
			text.Text = commandName;
			text.Tag = command;
			text.MouseMove += new MouseEventHandler( text_MouseMove );
			text.MouseEnter += new MouseEventHandler( text_MouseEnter );
			text.MouseLeave += new MouseEventHandler( text_MouseLeave );
			text.MouseLeftButtonDown += new MouseButtonEventHandler( text_MouseLeftButtonDown );

			border.Child = text;

			panel.Children.Add( border );
			hasCommands = true;
		}

		public void AddCommand( string commandName, CommandMethodDelegate command, object param )
		{
			if (useChecks)
				throw new ArgumentException( "" );

			Border border = new Border();
			border.BorderThickness = new Thickness( 1 );
			border.BorderBrush = new SolidColorBrush( Colors.Transparent );
			// The parameter is kept on the row Border, and invocation reads it back from there.
			border.Tag = param;

			TextBlock text = new TextBlock();
			text.Margin = new Thickness( 10, 2, 10, 2 );
			text.FontSize = 12;
			text.FontFamily = new FontFamily( "Verdana" );
			text.Text = commandName;
			text.Tag = command;
			text.MouseMove += new MouseEventHandler( text_MouseMove );
			text.MouseEnter += new MouseEventHandler( text_MouseEnter );
			text.MouseLeave += new MouseEventHandler( text_MouseLeave );
			text.MouseLeftButtonDown += new MouseButtonEventHandler( text_MouseLeftButtonDown );

			border.Child = text;

			panel.Children.Add( border );
			hasCommands = true;
		}

		/// <summary>
		/// A check row is Border &gt; horizontal StackPanel &gt; [Image, TextBlock]. Handlers sit
		/// on the StackPanel, whose transparent background makes the whole row, icon included,
		/// respond to the mouse.
		/// </summary>
		public void AddCommandWithCheck( string commandName, CommandVoidMethodDelegate command, bool check )
		{
			if (!useChecks)
				throw new ArgumentException( "" );

			Border border = new Border();
			border.BorderThickness = new Thickness( 1 );
			border.BorderBrush = new SolidColorBrush( Colors.Transparent );

			StackPanel stack = new StackPanel();
			stack.Orientation = Orientation.Horizontal;
			stack.Background = new SolidColorBrush( Colors.Transparent );
			stack.MouseMove += new MouseEventHandler( text_MouseMove );
			stack.MouseEnter += new MouseEventHandler( text_MouseEnter );
			stack.MouseLeave += new MouseEventHandler( text_MouseLeave );
			stack.MouseLeftButtonDown += new MouseButtonEventHandler( text_MouseLeftButtonDown );

			Image img = new Image();
			img.Width = 16;
			img.Height = 16;
			// The Image is added even when unchecked, which keeps the TextBlock at Children[1],
			// the index every handler reads.
			if (check)
				img.Source = new BitmapImage( new Uri( "Images/RadioDot.png", UriKind.Relative ) );
			stack.Children.Add( img );

			TextBlock text = new TextBlock();
			text.Margin = new Thickness( 0, 2, 10, 2 );
			text.FontSize = 12;
			text.FontFamily = new FontFamily( "Verdana" );
			text.Text = commandName;
			text.Tag = command;
			stack.Children.Add( text );

			border.Child = stack;

			panel.Children.Add( border );
			hasCommands = true;
		}
		public void AddCommandWithCheck( string commandName, CommandMethodDelegate command, object param, bool check )
		{
			if (!useChecks)
				throw new ArgumentException( "" );

			Border border = new Border();
			border.BorderThickness = new Thickness( 1 );
			border.BorderBrush = new SolidColorBrush( Colors.Transparent );
			border.Tag = param;

			StackPanel stack = new StackPanel();
			stack.Orientation = Orientation.Horizontal;
			stack.Background = new SolidColorBrush( Colors.Transparent );
			stack.MouseMove += new MouseEventHandler( text_MouseMove );
			stack.MouseEnter += new MouseEventHandler( text_MouseEnter );
			stack.MouseLeave += new MouseEventHandler( text_MouseLeave );
			stack.MouseLeftButtonDown += new MouseButtonEventHandler( text_MouseLeftButtonDown );

			Image img = new Image();
			img.Width = 16;
			img.Height = 16;
			if (check)
				img.Source = new BitmapImage( new Uri( "Images/RadioDot.png", UriKind.Relative ) );
			stack.Children.Add( img );

			TextBlock text = new TextBlock();
			text.Margin = new Thickness( 0, 2, 10, 2 );
			text.FontSize = 12;
			text.FontFamily = new FontFamily( "Verdana" );
			text.Text = commandName;
			text.Tag = command;
			stack.Children.Add( text );

			border.Child = stack;

			panel.Children.Add( border );
			hasCommands = true;
		}

		/// <summary>
		/// Separators are Rectangles; navigation skips them and getTextBorder returns null for
		/// them.
		/// </summary>
		public void AddSeparator()
		{
			Rectangle rect = new Rectangle();
			rect.Height = 1;
			rect.StrokeThickness = 0;
			rect.Fill = new SolidColorBrush( Colors.LightGray );
			rect.Margin = new Thickness( 10, 5, 10, 5 );
			panel.Children.Add( rect );
		}

		/// <summary>
		/// Focus has already moved elsewhere, so it is not pulled back.
		/// </summary>
		void layout_LostFocus( object sender, RoutedEventArgs e )
		{
			Close( false );
		}

		void layout_KeyDown( object sender, System.Windows.Input.KeyEventArgs e )
		{
			switch (e.Key)
			{
				// Escape and Space both dismiss and return focus; Right is accepted with no
				// action.
				case System.Windows.Input.Key.Escape:
					Close( true );
					break;
				case System.Windows.Input.Key.Space:
					Close( true );
					break;
				case System.Windows.Input.Key.Down:
					selectNextItem();
					break;
				case System.Windows.Input.Key.Up:
					selectPrevItem();
					break;
				case System.Windows.Input.Key.Enter:
					processSelectedItem();
					break;
				case System.Windows.Input.Key.Right:
					break;
			}
		}

		private Point origin = new Point();
		private Color borderColor = Color.FromArgb( 0xFF, 0x7E, 0x8D, 0x9B );
		public Popup Popup;

		/// <summary>
		/// Closing before the call means focus is already restored and the popup hidden when the
		/// command runs.
		/// </summary>
		public void text_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			TextBlock text = (TextBlock)( sender is StackPanel ? ( ( sender as StackPanel ).Children[1] ) : sender );

			Close( true );

			if (text.Tag is CommandVoidMethodDelegate)
				( text.Tag as CommandVoidMethodDelegate )();
			else
				( text.Tag as CommandMethodDelegate )( ( getTopParent( text ) as Border ).Tag );
		}

		void text_MouseLeave( object sender, MouseEventArgs e )
		{
			TextBlock text = (TextBlock)( sender is StackPanel ? ( ( sender as StackPanel ).Children[1] ) : sender );
			setItemSelected( findItemIndex( getTopParent( text ) ), false );
		}

		void text_MouseMove( object sender, MouseEventArgs e )
		{
			TextBlock text = (TextBlock)( sender is StackPanel ? ( ( sender as StackPanel ).Children[1] ) : sender );
			setItemSelected( findItemIndex( getTopParent( text ) ), true );
		}

		void text_MouseEnter( object sender, MouseEventArgs e )
		{
			TextBlock text = (TextBlock)( sender is StackPanel ? ( ( sender as StackPanel ).Children[1] ) : sender );
			setItemSelected( findItemIndex( getTopParent( text ) ), true );
		}

		/// <summary>
		/// Returns the row Border that is a direct child of panel: one level up for plain rows, two
		/// for check rows.
		/// </summary>
		private FrameworkElement getTopParent( FrameworkElement elem )
		{
			if (useChecks)
				return ( elem.Parent as FrameworkElement ).Parent as FrameworkElement;
			else
				return elem.Parent as FrameworkElement;
		}

		// Selection

		private void setItemSelected( int index, bool selected )
		{
			// Selecting first un-highlights the old row, e.g. row 2 highlighted and the mouse
			// enters row 4: the recursive call clears 2, then 4 is painted and stored.
			// Re-selecting the current row returns early, so MouseMove repaints nothing.
			// Deselecting always resets the index to -1.
			if (selected)
			{
				if (index == selectedItemIndex)
					return;

				if (selectedItemIndex != -1)
					setItemSelected( selectedItemIndex, false );
			}

			Border border = getTextBorder( index );
			border.Background = selected ? new SolidColorBrush( Color.FromArgb( 0xFF, 0xEE, 0xF8, 0xFB ) ) : new SolidColorBrush( Colors.Transparent );
			selectedItemIndex = selected ? index : -1;
		}

		/// <summary>
		/// Linear search by reference; -1 when the element is not a direct child of panel.
		/// </summary>
		private int findItemIndex( FrameworkElement item )
		{
			for (int i = 0; i < panel.Children.Count; ++i)
				if (panel.Children[i] == item)
					return i;
			return -1;
		}

		/// <summary>
		/// From -1 (nothing highlighted) the first Down lands on index 0 and then moves past any
		/// separators, wrapping past the end to 0.
		/// </summary>
		private void selectNextItem()
		{
			if (!hasCommands)
				return;

			// hasCommands guarantees at least one Border to stop on.
			int curIndex = selectedItemIndex;
			do
			{
				curIndex++;
				if (curIndex >= panel.Children.Count)
					curIndex = 0;
			}
			while (panel.Children[curIndex] is Rectangle);

			setItemSelected( curIndex, true );
		}

		private void selectPrevItem()
		{
			if (!hasCommands)
				return;

			// From -1 the first Up becomes -2, which wraps to the last child.
			int curIndex = selectedItemIndex;
			do
			{
				curIndex--;
				if (curIndex < 0)
					curIndex = panel.Children.Count - 1;
			}
			while (panel.Children[curIndex] is Rectangle);
		
			setItemSelected( curIndex, true );
		}

		/// <summary>
		/// Enter does nothing until a row has been highlighted by mouse or arrow key.
		/// </summary>
		private void processSelectedItem()
		{
			if (selectedItemIndex != -1)
			{
				Border border = getTextBorder( selectedItemIndex );
				// Unwraps the TextBlock by the same layout rule the mouse handlers use.
				TextBlock text = ( useChecks ? ( ( border.Child as StackPanel ).Children[1] ) : border.Child ) as TextBlock;

				Close( true );

				if (text.Tag is CommandVoidMethodDelegate)
					( text.Tag as CommandVoidMethodDelegate )();
				else
					( text.Tag as CommandMethodDelegate )( border.Tag );
			}
		}

		/// <summary>
		/// Yields null for out-of-range indices and for separators.
		/// </summary>
		private Border getTextBorder( int index )
		{
			if (index < 0 || index >= panel.Children.Count || panel.Children[index] is Rectangle)
				return null;
			return (Border)panel.Children[index];
		}

		/// <summary>
		/// Only a Control focused at Show time gets focus back.
		/// </summary>
		private void restoreFocus()
		{
			if (prevFocus != null)
				prevFocus.Focus();
		}

		/// <summary>
		/// Set by Show; may be null if no Control had focus.
		/// </summary>
		private Control prevFocus;
		private UserControl layout;
		private StackPanel panel;
		/// <summary>
		/// Set by every AddCommand variant but not by AddSeparator, so keyboard navigation stays
		/// off for a menu of separators only.
		/// </summary>
		private bool hasCommands;
		private bool useChecks;
		/// <summary>
		/// -1 means no row is highlighted.
		/// </summary>
		private int selectedItemIndex = -1;
	}
}
