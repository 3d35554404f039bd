/*
 * Builds a context menu inside a Popup: a white bordered panel with a drop shadow whose rows are
 * commands (a Border wrapping a TextBlock) or separators (Rectangles). Show places the menu's
 * right edge at the given point and takes focus, and losing that focus closes the menu. Mouse
 * hover and the Up and Down keys share one selection index through setItemSelected. A click or
 * Enter closes the menu, restores the earlier focus and then runs the chosen delegate with the
 * parameter stored for that row.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using System.Windows.Media.Effects;

namespace Torlatix.WelleLia.WebStations.GetTask
{
  public class PopupMenu
  {
    /// <summary>
    /// Receives the param given to AddCommand for the chosen row.
    /// </summary>
    public delegate void CommandMethodDelegate( object param );

    public Popup Popup;

    /// <summary>
    /// Captured in Show before the menu takes focus.
    /// </summary>
    private Control prevFocus;
    private UserControl layout;
    private StackPanel panel;

    private Point origin = new Point();
    private Color borderColor = Color.FromArgb( 255, 126, 141, 155 );
    /// <summary>
    /// Guards keyboard navigation: with no commands, the search loops would fail on an empty panel
    /// or spin forever over separators.
    /// </summary>
    private bool hasCommands;
    /// <summary>
    /// -1 means no row is highlighted.
    /// </summary>
    private int selectedItemIndex = -1;

    public PopupMenu()
    {
      layout = new UserControl();
      // The layout must be a tab stop for layout.Focus in Show to succeed, and closing on lost
      // focus depends on that.
      layout.IsTabStop = true;
      layout.LostFocus += layout_LostFocus; // При потере фокуса вызыв ф-ция LostFocus и меню закроется
      layout.KeyDown += layout_KeyDown; // Выбор пункта контекстного меню клавишей

      Border border = new Border();
      border.BorderBrush = new SolidColorBrush( borderColor );
      border.BorderThickness = new Thickness( 1 );
      panel = new StackPanel();
      border.Child = panel;
      border.Background = new SolidColorBrush( Colors.White );

      DropShadowEffect dropShadow = new DropShadowEffect();
      dropShadow.ShadowDepth = 3;
      dropShadow.Color = borderColor;
      border.Effect = dropShadow;

      layout.Content = border;

      Popup = new Popup();
      Popup.Child = layout;
    }
    /// <summary>
    /// Отображение контекстного меню 
    /// </summary>
    /// <param name="pt"></param>
    public void Show( Point pt )
    {
      origin = pt;
      Popup.IsOpen = true;
      // The popup is opened and laid out first so ActualWidth is measured; with pt.X 300 and width
      // 120 the offset becomes 180.
      Popup.UpdateLayout();
      Popup.HorizontalOffset = origin.X - ((Border)panel.Parent).ActualWidth;
      Popup.VerticalOffset = origin.Y;

      prevFocus = FocusManager.GetFocusedElement() as Control;
      layout.Focus();
    }
    /// <summary>
    /// Закрытие контекстного меню
    /// </summary>
    /// <param name="needRestoreFocus">Указывает, необходимо ли восстановить первоначальное состояние фокуса</param>
    public void Close( bool needRestoreFocus )
    {
      // With false, the focus left where the user moved it is kept.
      if( needRestoreFocus )
        restoreFocus();
      Popup.IsOpen = false;
    }
    /// <summary>
    /// Добавление пункта в контекстное меню
    /// </summary>
    /// <param name="commandName">Наименование пункта контекстного меню</param>
    /// <param name="command">Делегат</param>
    /// <param name="param">Параметр, который будет передан в делегат</param>
    public void AddCommand( string commandName, CommandMethodDelegate command, object param )
    {
      // создаем Border для подсветки элемента (обводка и заливка) - эти атрибуты будут меняться при наведении курсора
      Border border = new Border();
      border.BorderThickness = new Thickness( 1 );
      border.BorderBrush = new SolidColorBrush( Colors.Transparent );
      // The Border carries the parameter and the TextBlock carries the delegate; both are read
      // back on click and on Enter.
      border.Tag = param;

      TextBlock text = new TextBlock();
      text.Margin = new Thickness( 10, 2, 10, 2 );
      text.FontSize = 12;
      text.FontFamily = new FontFamily( "Verdana" );
      text.Text = commandName;
      text.Tag = command;
      // MouseMove highlights again too, so after the keyboard moves the selection the hovered row
      // can take it back.
      text.MouseMove += new MouseEventHandler( text_MouseMove );
      text.MouseEnter += new MouseEventHandler( text_MouseEnter );
      text.MouseLeave += new MouseEventHandler( text_MouseLeave );
      text.MouseLeftButtonDown += new MouseButtonEventHandler( text_MouseLeftButtonDown );

      border.Child = text;

      panel.Children.Add( border );

      hasCommands = true;
    }
    /// <summary>
    /// Добавление разделителя в контекстное меню
    /// </summary>
    public void AddSeparator()
    {
      // Rectangles are what the Up and Down searches skip.
      Rectangle separator = new Rectangle();
      separator.Height = 1;
      separator.StrokeThickness = 0;
      separator.Fill = new SolidColorBrush( Colors.LightGray );
      separator.Margin = new Thickness( 10, 5, 10, 5 );

      panel.Children.Add( separator );
    }

    private void layout_LostFocus( object sender, RoutedEventArgs e )
    {
      Close( false );
    }

    private void layout_KeyDown( object sender, KeyEventArgs e )
    {
      switch( e.Key )
      {
        // Escape and Space close the menu and restore focus without running any command.
        case Key.Escape:
          Close( true );
          break;
        case Key.Space:
          Close( true );
          break;
        case Key.Down:
          selectNextItem();
          break;
        case Key.Up:
          selectPrevItem();
          break;
        case Key.Enter:
          processSelectedItem();
          break;
      }
    }

    public void text_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
    {
      TextBlock text = sender as TextBlock;
      // The menu closes and focus is restored before the command runs.
      Close( true );
      ((CommandMethodDelegate)text.Tag)( ((Border)text.Parent).Tag );
    }

    private void text_MouseLeave( object sender, MouseEventArgs e )
    {
      FrameworkElement text = sender as FrameworkElement;
      // Clearing always resets selectedItemIndex to -1.
      setItemSelected( findItemIndex( (Border)text.Parent ), false );
    }

    private void text_MouseMove( object sender, MouseEventArgs e )
    {
      FrameworkElement text = sender as FrameworkElement;
      setItemSelected( findItemIndex( (Border)text.Parent ), true );
    }

    private void text_MouseEnter( object sender, MouseEventArgs e )
    {
      FrameworkElement text = sender as FrameworkElement;
      setItemSelected( findItemIndex( (Border)text.Parent ), true );
    }

    /// <summary>
    /// Selecting the current row does nothing, and selecting a new one first clears the old one:
    /// with row 2 selected, selecting 4 clears 2 and then highlights 4.
    /// </summary>
    private void setItemSelected( int index, bool selected ) // выбранный пункт в контекстном меню выделяется цветом
    {
      if( selected )
      {
        if( index == selectedItemIndex )
          return;
        if( selectedItemIndex != -1 )
          setItemSelected( selectedItemIndex, false );
      }

      Border border = (Border)panel.Children[index];
      border.Background = selected ? new SolidColorBrush( Color.FromArgb( 255, 238, 248, 251 ) ) : new SolidColorBrush( Colors.Transparent );

      selectedItemIndex = selected ? index : -1;
    }

    /// <summary>
    /// Compares by reference and returns -1 for an element that is not a direct child of the panel.
    /// </summary>
    private int findItemIndex( FrameworkElement item )
    {
      for( int i = 0; i < panel.Children.Count; i++ )
      {
        if( panel.Children[i] == item )
          return i;
      }
      return -1;
    }

    private void selectNextItem() // выделяет следующий пункт в контекстном меню
    {
      if( !hasCommands )
        return;

      // Wraps around and skips separators: with rows [item, separator, item] and 0 selected, Down
      // gives 2, and from 2 it wraps to 0. From -1 it starts at 0.
      int newSelectedItemIndex = selectedItemIndex;
      do
      {
        newSelectedItemIndex++;
        if( newSelectedItemIndex >= panel.Children.Count )
          newSelectedItemIndex = 0;
      } while( panel.Children[newSelectedItemIndex] is Rectangle );

      setItemSelected( newSelectedItemIndex, true );
    }

    private void selectPrevItem() // выделяет предыдущий пункт в контекстном меню
    {
      if( !hasCommands )
        return;

      // From -1, the first step gives -2, which wraps to the last row.
      int newSelectedItemIndex = selectedItemIndex;
      do
      {
        newSelectedItemIndex--;
        if( newSelectedItemIndex < 0 )
          newSelectedItemIndex = panel.Children.Count - 1;
      } while( panel.Children[newSelectedItemIndex] is Rectangle );

      setItemSelected( newSelectedItemIndex, true );
    }

    private void processSelectedItem()
    {
      // Enter with nothing highlighted leaves the menu open.
      if( selectedItemIndex != -1 )
      {
        Border border = (Border)panel.Children[selectedItemIndex];
        TextBlock text = border.Child as TextBlock;
        Close( true );
        ((CommandMethodDelegate)text.Tag)( border.Tag );
      }
    }

    private void restoreFocus()
    {
      // prevFocus is null when the earlier focused element was not a Control.
      if( prevFocus != null )
        prevFocus.Focus();
    }
  }
}
