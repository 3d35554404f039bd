/*
 * Owns the application's root grid and the input handling on it. It hosts one page at a time and
 * detects left-button double clicks from raw press and release times. It keeps at most one popup
 * menu open and closes it on a press, a key or a wheel turn. CreateRootGrid must run first, since
 * navigation and menu placement use the grid. Menus are placed by putting a chosen menu corner on
 * a point, flipping near the grid's right and bottom edges.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Input;
    using Torlatix.WelleLia.WebStations.Verification.Extensions;
    using Torlatix.WelleLia.WebStations.Verification.Resources;

    public class VisualRootHelper {
		/// <summary>
		/// Both times start at MinValue, so the very first press can never complete a double click.
		/// </summary>
		private DateTime _lastLeftButtonPressed = DateTime.MinValue;
		private DateTime _lastLeftButtonReleased = DateTime.MinValue;
		private Point _lastClickPoint = new Point();

		public const int DoubleClickDelayInMilliseconds = 300;


		// дочерний?
		public static bool IsDescendant(FrameworkElement ancestor, FrameworkElement descendant) {
			// An element counts as its own descendant. The walk follows Parent links and returns
			// false once it reaches a parent that is null or not a FrameworkElement.
			if (ancestor == null || descendant == null) {
				return false;
			}
			if (ancestor == descendant) {
				return true;
			}

			var element = descendant.Parent as FrameworkElement;
			while (element != null) {
				if (element == ancestor) {
					return true;
				}
				element = element.Parent as FrameworkElement;
			}
			return false;
		}


		private Grid _rootGrid;
        public UserControl CurrentPage {
            get {
                // The page is always child 0, since NavigateToPage leaves exactly one child. A
                // grid that is not yet created, or is empty, gives null.
                if (_rootGrid == null || _rootGrid.Children.Count == 0) {
                    return null;
                }
                return _rootGrid.Children[0] as UserControl;
            }
        }

        public Grid RootGrid {
            get {
                return _rootGrid;
            }
        }

        public void CreateRootGrid() {
            // A second call returns early, so the root visual is assigned and the handlers are
            // attached only once.
            if (_rootGrid != null) {
                return;
            }
            _rootGrid = new Grid();
			_rootGrid.Background = ColorTools.TransparentBrush;

            Application.Current.RootVisual = _rootGrid;

			// The true argument makes these handlers run even after a child has marked the event
			// handled, so presses and keys inside pages still close menus and feed the
			// double-click check.
			_rootGrid.AddHandler(UIElement.MouseWheelEvent, new MouseWheelEventHandler(mouseWheelRotated), true);
			_rootGrid.AddHandler(UIElement.MouseLeftButtonDownEvent, new MouseButtonEventHandler(mouseLeftButtonPressed), true);
			_rootGrid.AddHandler(UIElement.MouseLeftButtonUpEvent, new MouseButtonEventHandler(mouseLeftButtonReleased), true);
			_rootGrid.AddHandler(UIElement.KeyDownEvent, new KeyEventHandler(keyPressed), true);
			_rootGrid.GotFocus += new RoutedEventHandler(rootGridGotFocus);
			_rootGrid.MouseEnter += new MouseEventHandler(rootGridMouseEnter);
		}

		private void rootGridMouseEnter(object sender, MouseEventArgs e) {
			// если пользователь вышел за верификацию или закрыл её и вернулся, т.е. создался новый VisualRootHelper
			if (App.GeneralInformation.SessionId == -1) {
				// The close-confirmation flag is cleared before navigating. The e-form page wins
				// when NeedEForm is set; otherwise ShouldReturnToDocView picks the documents page
				// or the queue list page.
				App.ShouldConfirmCloseBrowser = false;
				if (App.GeneralInformation.NeedEForm) {
					System.Windows.Browser.HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.EFormTaskPage)));
				} else {
					System.Windows.Browser.HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(App.GeneralInformation.ShouldReturnToDocView
						? NonLocalizedStrings.DocumentsPage
						: NonLocalizedStrings.QueueListPage)));
				}
			}
		}

		/// <summary>
		/// Same check and same choice of page as on mouse entry.
		/// </summary>
		private void rootGridGotFocus(object sender, RoutedEventArgs e) {
			// если пользователь вышел за верификацию или закрыл её и вернулся, т.е. создался новый VisualRootHelper
			if (App.GeneralInformation.SessionId == -1) {
				App.ShouldConfirmCloseBrowser = false;
				if (App.GeneralInformation.NeedEForm) {
					System.Windows.Browser.HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.EFormTaskPage)));
				} else {
					System.Windows.Browser.HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(App.GeneralInformation.ShouldReturnToDocView
						? NonLocalizedStrings.DocumentsPage
						: NonLocalizedStrings.QueueListPage)));
				}
			}
		}



		public void NavigateToPage(UserControl page) {
			// Needs CreateRootGrid to have run first, because the grid is used here without a null
			// check.
			Assertions.ArgumentNotNull(page != null);
			// синхронизируем показ картинки на доске предпросмотра с навигацией
			// (т.е. делаем то же, что и при закрытии ThumbnailPage)
			App.PageImages.ResetDelayedShowingPicture();
			_rootGrid.Children.Clear();
			// The collection runs after the old page is detached and before the new one is added.
			GC.Collect();
			_rootGrid.Children.Add(page);
		}

		public event MouseButtonEventHandler MouseLeftButtonDoubleClick;

        /// <summary>
        /// A press that follows ShowPopupMenu with the skip flag leaves the menu open once and
        /// clears the flag. Any other press closes the menu.
        /// </summary>
        private void mouseLeftButtonPressed(object sender, MouseButtonEventArgs e) {
			App.UserHasDoneSomething();
			if (skipFirstMouseLeftButtonPressed) {
				skipFirstMouseLeftButtonPressed = false;
			} else {
				HideCurrentMenu();
			}
			var lastLeftButtonPressed = _lastLeftButtonPressed;
			_lastLeftButtonPressed = DateTime.Now;
			var prevPoint = _lastClickPoint;
			_lastClickPoint = e.GetPosition(_rootGrid);
			// Each press overwrites the stored time and point first, so it is always compared with
			// the press just before it. A release must fall between the two presses, they must be
			// under 300 ms apart, and the pointer must move under 4 pixels on each axis. Example:
			// presses at 0 ms and 250 ms at (10,10) and (12,13), with a release at 80 ms, qualify;
			// 350 ms, or a 5 pixel shift, do not.
			if (lastLeftButtonPressed < _lastLeftButtonReleased
					&& _lastLeftButtonPressed - lastLeftButtonPressed < TimeSpan.FromMilliseconds(DoubleClickDelayInMilliseconds)
					&& Math.Abs(prevPoint.X - _lastClickPoint.X) < 4 && Math.Abs(prevPoint.Y - _lastClickPoint.Y) < 4
					&& MouseLeftButtonDoubleClick != null) {
				MouseLeftButtonDoubleClick(sender, e);
			}
        }

		private void mouseLeftButtonReleased(object sender, MouseButtonEventArgs e) {
			_lastLeftButtonReleased = DateTime.Now;
		}

		public bool IsMenuShown {
			get {
				return _currentPopupMenu != null && _currentPopupMenu.IsOpen;
			}
		}

        public void ShowMainMenu(Point rightTopCorner) {
			if (App.DocumentEditor != null) {
				// On first use the popup is created but not shown. It opens when its menu reports
				// that its items are created, at the corner stored in Tag. Later calls show it at
				// once at the new corner.
				if (_mainMenuForEditor == null) {
					_mainMenuForEditor = new Popup();
					var menu = new MainMenu();
					_mainMenuForEditor.Child = menu;
					_mainMenuForEditor.Tag = rightTopCorner;
					menu.MenuItemsCreated += new EventHandler(mainMenuForEditorItemsCreated);
				} else {
					showMenu(_mainMenuForEditor, rightTopCorner, PopupPlacement.RightTop);
				}
			} else {
				if (_mainMenuForThumbnails == null) {
					_mainMenuForThumbnails = new Popup();
					var menu = new MainMenu();
					_mainMenuForThumbnails.Child = menu;
					_mainMenuForThumbnails.Tag = rightTopCorner;
					menu.MenuItemsCreated += new EventHandler(mainMenuForThumbnailsItemsCreated);
				} else {
					showMenu(_mainMenuForThumbnails, rightTopCorner, PopupPlacement.RightTop);
				}
			}
        }


		#region Popuup controls

		/// <summary>
		/// Consumed by the next left press only.
		/// </summary>
		private bool skipFirstMouseLeftButtonPressed;
		/// <summary>
		/// The single open menu, or null. HideCurrentMenu and showMenu are the only places that
		/// change it.
		/// </summary>
		private Popup _currentPopupMenu;
		private Popup _mainMenuForEditor;
		private Popup _mainMenuForThumbnails;

		public void ShowPopupMenu(Popup menu, Point cornerPoint, PopupPlacement cornerPlacement, bool _skipFirstMouseLeftButtonPressed = false) {
			skipFirstMouseLeftButtonPressed = _skipFirstMouseLeftButtonPressed;
			showMenu(menu, cornerPoint, cornerPlacement);
		}

		public void HideCurrentMenu() {
			if (_currentPopupMenu != null) {
				_currentPopupMenu.IsOpen = false;
				// A null Tag marks a menu that closes on a button release inside it. Main menus
				// carry their corner in Tag, so such clicks leave them open.
				if (_currentPopupMenu.Tag == null) {
					_currentPopupMenu.Child.RemoveHandler(UIElement.MouseLeftButtonUpEvent, new MouseButtonEventHandler(currentMenuReleased));
				}
				_currentPopupMenu = null;
			}
		}

		private void keyPressed(object sender, KeyEventArgs e) {
			App.UserHasDoneSomething();
			HideCurrentMenu();
		}

		private void mouseWheelRotated(object sender, MouseWheelEventArgs e) {
			HideCurrentMenu();
			// The menu is closed on every turn. Only Ctrl and Shift turns are marked handled.
			if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control)) {
				e.Handled = true;
				// Обработка ctrl+колесо в ThumbnailControl.cs, ManageZoom.run() - Zoom.run() - DenyCurrentViewChanging()
			}
			
			if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift)) {	// DrawCurrentThumbnailControl() - показ на доске при горизотальной прокрутке.
				e.Handled = true;
				// prevent horizontal scroll when using haptic touchpads or mouse with horizontal wheel
			}
		}

		private void mainMenuForEditorItemsCreated(object sender, EventArgs e) {
			// Reads the corner stored when this popup was created.
			var cornerPoint = (Point)_mainMenuForEditor.Tag;
			showMenu(_mainMenuForEditor, cornerPoint, PopupPlacement.RightTop);
		}

		private void mainMenuForThumbnailsItemsCreated(object sender, EventArgs e) {
			var cornerPoint = (Point)_mainMenuForThumbnails.Tag;
			showMenu(_mainMenuForThumbnails, cornerPoint, PopupPlacement.RightTop);
		}

		private void showMenu(Popup menu, Point cornerPoint, PopupPlacement cornerPlacement) {
			Assertions.ArgumentNotNull(menu != null);
			HideCurrentMenu();

			_currentPopupMenu = menu;
			// The popup is opened before measuring, because findMenuOffset reads the child's
			// actual size after UpdateLayout.
			_currentPopupMenu.IsOpen = true;
			var offset = findMenuOffset(cornerPoint, cornerPlacement);

			_currentPopupMenu.HorizontalOffset = offset.X;
			_currentPopupMenu.VerticalOffset = offset.Y;

			if (_currentPopupMenu.Tag == null) {
				_currentPopupMenu.Child.AddHandler(UIElement.MouseLeftButtonUpEvent, new MouseButtonEventHandler(currentMenuReleased), true);
			}
		}

		/// <summary>
		/// The placement names the menu corner that sits on the point. RightTop puts the menu's
		/// top-right corner there, so the menu extends to the left and down.
		/// </summary>
		private Point findMenuOffset(Point cornerPoint, PopupPlacement cornerPlacement) {
			_currentPopupMenu.UpdateLayout();
			var menuWidth = ((FrameworkElement)_currentPopupMenu.Child).ActualWidth;
			var menuHeight = ((FrameworkElement)_currentPopupMenu.Child).ActualHeight;


			// если конкретной точки привязки нет, то подбираем её сами
			if (cornerPlacement == PopupPlacement.Auto) {
				var rootWidth = _rootGrid.ActualWidth;
				var rootHeight = _rootGrid.ActualHeight;

				// Auto example: corner (700,500), menu 200 by 150, grid 800 by 600. Since 900 ≥
				// 800 and 650 ≥ 600, both flips apply, giving RightBottom and offset (500,350).
				var needYFlip = cornerPoint.Y + menuHeight >= rootHeight;
				var needXFlip = cornerPoint.X + menuWidth >= rootWidth;

				if (needYFlip && needXFlip) {
					cornerPlacement = PopupPlacement.RightBottom;
				} else if (needYFlip) {
					cornerPlacement = PopupPlacement.LeftBottom;
				} else if (needXFlip) {
					cornerPlacement = PopupPlacement.RightTop;
				} else {
					cornerPlacement = PopupPlacement.LeftTop;
				}
			}

			switch (cornerPlacement) {
				case PopupPlacement.LeftTop: {
					return cornerPoint;
				}
				case PopupPlacement.RightTop: {
					return new Point(cornerPoint.X - menuWidth, cornerPoint.Y);
				}
				case PopupPlacement.RightBottom: {
					return new Point(cornerPoint.X - menuWidth, cornerPoint.Y - menuHeight);
				}
				case PopupPlacement.LeftBottom: {
					return new Point(cornerPoint.X, cornerPoint.Y - menuHeight);
				}
				default: {
					// An unknown placement throws ArgumentException, so the return below is never
					// reached.
					Assertions.ArgumentValid(false);
					return new Point();
				}
			}
		}

		private void currentMenuReleased(object sender, MouseButtonEventArgs e) {
			HideCurrentMenu();
		}

		#endregion
	}

}
