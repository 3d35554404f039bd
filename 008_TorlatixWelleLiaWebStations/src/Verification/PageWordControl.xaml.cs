/*
 * Shows one recognized word as a bordered box on a canvas, placed from the word's rectangle scaled
 * by the zoom. Selecting or deselecting swaps the border between two named styles. ScrollToWord
 * moves the region's scroll viewer so the box comes into view. Mouse events on the border are
 * passed to the region's text presenter with this control as the word, and those handlers exist
 * only while the control is loaded.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class PageWordControl : UserControl
    {
        private PageWord _word;
        private RegionView _regionView;

        public PageWordControl(PageWord word, RegionView regionView)
        {
            InitializeComponent();

            Assertions.ArgumentNotNull(word != null);
            _word = word;
            Assertions.ArgumentNotNull(regionView != null);
            _regionView = regionView;

            // Starts in the normal, unselected style.
            Deselect();
            Loaded += new RoutedEventHandler(wordLoaded);
            Unloaded += new RoutedEventHandler(wordUnloaded);
        }

        public PageWord Word
        {
            get
            {
                return _word;
            }
        }

        public void AddToCanvas(Canvas canvas, double zoom)
        {
            Assertions.ArgumentNotNull(canvas != null);
            // Sets size and canvas position first, because ScrollToWord later reads the position
            // back from these attached properties.
            setCoordinates(zoom);
            // Draws above canvas children with a lower ZIndex.
            this.SetValue(Canvas.ZIndexProperty, 3000);
            canvas.Children.Add(this);
        }

        public void Select()
        {
            this.MainBorder.Style = App.GetXamlStyle("SelectedWordBorder");
        }

        public void ScrollToWord()
        {
            System.Windows.Rect coordinates = getCoordinates();
            // Margin in pixels kept between the word box and the viewport edges, both in the
            // visibility test and after scrolling.
            int padding = 25;
            // Если прямоугольник полностью не виден (хотя бы частично),
            // то поворачиваем scroll bar'ы видимым образом.
            if (!isRectangleVisible(coordinates, padding))
            {
                // Puts the top of the box 25 pixels below the top of the viewport.
                _regionView.MainScroll.ScrollToVerticalOffset(coordinates.Top - padding);
                if (_regionView.HorizontalScrollBar.IsEnabled)
                {
                    _regionView.MainScroll.ScrollToHorizontalOffset(coordinates.Left - padding);
                    // The region's separate horizontal scroll bar is set too, so it shows the same
                    // offset as the scroll viewer.
                    _regionView.HorizontalScrollBar.Value = coordinates.Left - padding;
                }
            }
        }

        public void Deselect()
        {
            this.MainBorder.Style = App.GetXamlStyle("NormalWordBorder");
        }

        private void setCoordinates(double zoom)
        {
            System.Windows.Rect box = _word.CircumscribedRectangle;
            // Example: a width of 33 at zoom 1.5 gives 49.5, which Math.Round rounds to even,
            // giving 50; a left of 41 gives 61.5 and so 62.
            Width = System.Math.Round(zoom * box.Width);
            Height = System.Math.Round(zoom * box.Height);
            this.SetValue(Canvas.LeftProperty, System.Math.Round(zoom * box.Left));
            this.SetValue(Canvas.TopProperty, System.Math.Round(zoom * box.Top));
        }

        private System.Windows.Rect getCoordinates()
        {
            return new System.Windows.Rect((double)this.GetValue(Canvas.LeftProperty), (double)this.GetValue(Canvas.TopProperty),
                Width, Height);
        }

        private bool isRectangleVisible(System.Windows.Rect coordinates, int padding)
        {
            ScrollViewer mainScroll = _regionView.MainScroll;
            // True only when the box lies wholly inside the viewport shrunk by the padding on each
            // side. Example: with horizontal offset 100, viewport width 500 and padding 25, Left
            // must be at least 125 and Right at most 575.
            return mainScroll.HorizontalOffset + padding <= coordinates.Left &&
                coordinates.Right <= mainScroll.HorizontalOffset + mainScroll.ViewportWidth - padding &&
                mainScroll.VerticalOffset + padding <= coordinates.Top &&
                coordinates.Bottom <= mainScroll.VerticalOffset + mainScroll.ViewportHeight - padding;
        }

        // Этот код нужен, т.к. application.ui.resources
        // содержит стили, которые при копировании
        // себе в код что-то вешают на mouse-события и потом
        // они обрабатываются дважды. Как только используем ресурсы из xaml вместо
        // кода - проблема разрешится без этих костылей.

        private void wordLoaded(object sender, RoutedEventArgs e)
        {
            // Subscribing here and unsubscribing on Unloaded keeps one set of handlers for each
            // time the control is in the visual tree.
            MainBorder.MouseEnter += new MouseEventHandler(mouseEnterBorder);
            MainBorder.MouseLeave += new MouseEventHandler(mouseLeftBorder);
            MainBorder.MouseLeftButtonDown += new MouseButtonEventHandler(borderClicked);
            MainBorder.MouseLeftButtonUp += new MouseButtonEventHandler(borderReleased);
        }

        private void wordUnloaded(object sender, RoutedEventArgs e)
        {
            // Each new delegate wraps the same method on this instance, so removal matches the one
            // added on Loaded.
            MainBorder.MouseEnter -= new MouseEventHandler(mouseEnterBorder);
            MainBorder.MouseLeave -= new MouseEventHandler(mouseLeftBorder);
            MainBorder.MouseLeftButtonDown -= new MouseButtonEventHandler(borderClicked);
            MainBorder.MouseLeftButtonUp -= new MouseButtonEventHandler(borderReleased);
        }

        private void mouseEnterBorder(object sender, MouseEventArgs e)
        {
            _regionView.PageTextPresenter.MouseEnterWord(this, e);
        }

        private void mouseLeftBorder(object sender, MouseEventArgs e)
        {
            _regionView.PageTextPresenter.MouseLeftWord(this);
        }

        private void borderClicked(object sender, MouseButtonEventArgs e)
        {
            _regionView.PageTextPresenter.WordClicked(this, e);
        }

        private void borderReleased(object sender, MouseButtonEventArgs e)
        {
            _regionView.PageTextPresenter.WordReleased(this, e);
        }
    }
}
