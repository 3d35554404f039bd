/*
 * Draws one symbol of a group verification grid onto a parent canvas and keeps its look in step
 * with the symbol's verification state. The constructor stores its inputs and calls drawCell.
 * drawCell places three layers from the row and column: a state border, the symbol bitmap at
 * Z-index 1, and a translucent value overlay at Z-index 2. ChangeSymbolState writes the state and
 * value into the shared GroupVerificationObject, then repaints. Clicks on the image or the overlay
 * are re-raised as Clicked. ShowToolTip builds a half-scale view of the surrounding page area,
 * which HideToolTip closes.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    /// <summary>
    /// Клетка с одним единичным символом (цифрой или буквой) в таблице с type GroupVerificationControl.
    /// </summary>
    public class GroupVerificationCell
    {
        #region Fields

        /// <summary>
        /// Scale applied to both ContextRect and SymbolRect in the tooltip.
        /// </summary>
        private const double DefaultToolTipZoom = 0.5;
        /// <summary>
        /// Pixel gap kept around the context image inside the tooltip canvas and around the
        /// highlighted symbol.
        /// </summary>
        private const double ToolTipSymbolFrameMargin = 3;

        private int _symbolIndex;
        private int _rowIndex;
        private int _columnIndex;
        /// <summary>
        /// Shared with other holders of the object. ChangeSymbolState and changeBorder write State
        /// and CorrectedSymbolValue straight into it.
        /// </summary>
        private GroupVerificationObject _symbol;
        private WriteableBitmapWrapper _bitmap;
        /// <summary>
        /// _stateBorder, _image and _translucentBorder are added to the parent canvas.
        /// _valueTextBlock and _valueImage take turns as the overlay's child.
        /// </summary>
        private Border _stateBorder = new Border();
        private Image _image = new Image();
        private Border _translucentBorder = new Border();
        private TextBlock _valueTextBlock = new TextBlock();
        private Image _valueImage = new Image();
        private Canvas _parentCanvas;
        /// <summary>
        /// Set by ShowToolTip and reset to null by HideToolTip.
        /// </summary>
        private ToolTip _toolTip;
        private Image _toolTipImage;

        #endregion

        #region Constructor

        /// <summary>
        /// Every reference argument is asserted non-null. The cell is drawn on the canvas as part
        /// of construction.
        /// </summary>
        public GroupVerificationCell(int symbolIndex, int rowIndex, int columnIndex, GroupVerificationObject symbol, WriteableBitmapWrapper bitmap, Canvas parentCanvas)
        {
            _symbolIndex = symbolIndex;

            _rowIndex = rowIndex;
            _columnIndex = columnIndex;

            Assertions.ArgumentNotNull(symbol != null);
            _symbol = symbol;

            Assertions.ArgumentNotNull(bitmap != null);
            _bitmap = bitmap;

            Assertions.ArgumentNotNull(parentCanvas != null);
            _parentCanvas = parentCanvas;

            drawCell();
        }

        #endregion

        #region Events

        public event MouseButtonEventHandler Clicked;

        #endregion

        #region Properties

        public int SymbolIndex { get { return _symbolIndex; } }
        public VerificationObjectState SymbolState { get { return _symbol.State; } }
        public string InitialSymbolValue { get { return _symbol.InitialSymbolValue; } }

        #endregion

        #region Public Functions

        /// <summary>
        /// Releases only the bitmap; the elements stay on the parent canvas.
        /// </summary>
        public void Clear()
        {
            _bitmap.Clear();
        }

        /// <summary>
        /// changeBorder must run before changeValue. It may replace the value, and changeValue
        /// copies the background brush that changeBorder just set.
        /// </summary>
        public void ChangeSymbolState(VerificationObjectState newState, String newValue)
        {
            _symbol.State = newState;
            _symbol.CorrectedSymbolValue = newValue;

            changeBorder();
            changeValue();
        }

        /// <summary>
        /// Focus is shown only through the border brush, so the state colour in the background is
        /// not disturbed.
        /// </summary>
        public void SetFocus()
        {
            _stateBorder.BorderBrush = App.GetXamlBrush("ActiveCellBrush");
        }

        public void UnsetFocus()
        {
            _stateBorder.BorderBrush = App.GetXamlBrush("InactiveCellBrush");
        }

        /// <summary>
        /// Canvas size example: a ContextRect of 200 x 60 gives 0.5*200 + 6 = 106 by 0.5*60 + 6 =
        /// 36. A new image and tooltip are built on every call.
        /// </summary>
        public void ShowToolTip()
        {
            var imageCanvas = new Canvas {
                Width = DefaultToolTipZoom * _symbol.ContextRect.Width + 2 * ToolTipSymbolFrameMargin,
                Height = DefaultToolTipZoom * _symbol.ContextRect.Height + 2 * ToolTipSymbolFrameMargin
            };

            createToolTipImage();
            imageCanvas.Children.Add(_toolTipImage);

            Border highlight = createToolTipHighlight();
            imageCanvas.Children.Add(highlight);

            // The caption is the document name of the symbol's page plus the field name, put
            // together by the FieldNameFormat resource.
            var textBlock = new TextBlock {
                Style = App.GetXamlStyle("ToolTipContextStyle"),
                Text = string.Format(StringRes.FieldNameFormat,
                    App.CurrentTask.GetPageInformation(_symbol.PageId).DocumentName,
                    _symbol.FieldName)
            };

            var panel = new StackPanel();
            panel.Children.Add(imageCanvas);
            panel.Children.Add(textBlock);

            var border = new Border {
                Style = App.GetXamlStyle("ToolTipBorderStyle"),
                Child = panel
            };

            // Opens at once, placed below the cell's symbol image.
            _toolTip = new ToolTip {
                Style = App.GetXamlStyle("SymbolToolTipStyle"),
                Placement = System.Windows.Controls.Primitives.PlacementMode.Bottom,
                PlacementTarget = _image,
                Content = border,
                IsOpen = true
            };
        }

        /// <summary>
        /// Releases the tooltip image source before closing. Does nothing when no tooltip has been
        /// opened.
        /// </summary>
        public void HideToolTip()
        {
            if (_toolTip != null)
            {
                if (_toolTipImage != null)
                {
                    WriteableBitmapWrapper.ClearImageSource(_toolTipImage);
                }

                _toolTip.IsOpen = false;
                _toolTip = null;
            }
        }

        #endregion

        #region Private Functions

        /// <summary>
        /// Position example: column 2, row 1 gives left = 10 + 2*70 = 150 and top = 10 + 1*70 = 80.
        /// The final call re-applies the symbol's current state, so the stored value is normalised
        /// and the cell is painted.
        /// </summary>
        private void drawCell()
        {
            int left = Constants.GroupVerificationTableHorMargin + _columnIndex * (Constants.SymbolBitmapSize + Constants.SymbolSpacingSize);
            int top = Constants.GroupVerificationTableVertMargin + _rowIndex * (Constants.SymbolBitmapSize + Constants.SymbolSpacingSize);

            drawCellBorder(left, top);
            drawCellImage(left, top);
            drawCellValue(left, top);

            ChangeSymbolState(_symbol.State, _symbol.CorrectedSymbolValue);
        }

        private void drawCellBorder(int left, int top)
        {
            // Width 50 + 2*4 + 2*6 = 70 equals the 70-pixel grid step, so neighbouring cells
            // touch. Only the focus thickness is drawn as the border.
            _stateBorder.BorderThickness = new Thickness(Constants.SymbolFocusBorderThickness);
            _stateBorder.BorderBrush = App.GetXamlBrush("InactiveCellBrush");
            _stateBorder.Width = Constants.SymbolBitmapSize + 2 * Constants.SymbolStateBorderThickness + 2 * Constants.SymbolFocusBorderThickness;
            _stateBorder.Height = _stateBorder.Width;
            _stateBorder.SetValue(Canvas.LeftProperty, (double)left);
            _stateBorder.SetValue(Canvas.TopProperty, (double)top);
            _parentCanvas.Children.Add(_stateBorder);

            var backgroundBorder = new Border {
                Style = App.GetXamlStyle("SymbolBackgroundStyle"),
                Width = Constants.SymbolBitmapSize,
                Height = Constants.SymbolBitmapSize
            };
            _stateBorder.Child = backgroundBorder;
        }

        private void drawCellImage(int left, int top)
        {
            _image.Stretch = Stretch.Uniform;
            _image.Width = Constants.SymbolBitmapSize;
            _image.Height = _image.Width;
            // Offset by 4 + 6 = 10 pixels, so the image sits over the 50-pixel inner area of the
            // state border.
            _image.SetValue(Canvas.LeftProperty, (double)(left + Constants.SymbolStateBorderThickness + Constants.SymbolFocusBorderThickness));
            _image.SetValue(Canvas.TopProperty, (double)(top + Constants.SymbolStateBorderThickness + Constants.SymbolFocusBorderThickness));
            // Z-index 1 keeps the image above the border; the overlay uses 2 to sit above the
            // image.
            _image.SetValue(Canvas.ZIndexProperty, 1);

            _bitmap.SetAsSourceForImage(_image);

            _image.MouseLeftButtonDown += cellClicked;
            _parentCanvas.Children.Add(_image);
        }

        /// <summary>
        /// Re-raised with the cell as sender, so a handler can tell which cell was clicked.
        /// </summary>
        private void cellClicked(object sender, MouseButtonEventArgs e)
        {
            if (Clicked != null)
                Clicked(this, e);
        }

        /// <summary>
        /// The overlay is given no size here; changeValue sets it from the current value.
        /// </summary>
        private void drawCellValue(int left, int top)
        {
            _translucentBorder.Background = App.GetXamlBrush("CorrectedValueRectBrush");
            _translucentBorder.SetValue(Canvas.LeftProperty, (double)(left + Constants.SymbolStateBorderThickness + Constants.SymbolFocusBorderThickness));
            _translucentBorder.SetValue(Canvas.TopProperty, (double)(top + Constants.SymbolStateBorderThickness + Constants.SymbolFocusBorderThickness));
            _translucentBorder.SetValue(Canvas.ZIndexProperty, 2);

            _translucentBorder.MouseLeftButtonDown += cellClicked;
            _parentCanvas.Children.Add(_translucentBorder);

            _valueTextBlock.Style = App.GetXamlStyle("CorrectedValueStyle");
            _valueImage.Style = App.GetXamlStyle("CorrectedValueImageStyle");
        }

        /// <summary>
        /// Initial and Confirmed clear the value, Postponed sets "?", and Deleted sets "deleted".
        /// Any value passed to ChangeSymbolState is therefore kept only for Corrected, which
        /// asserts it is non-empty.
        /// </summary>
        private void changeBorder()
        {
            switch (_symbol.State)
            {
                case VerificationObjectState.Initial:
                    _symbol.CorrectedSymbolValue = string.Empty;
                    _stateBorder.Background = App.GetXamlBrush("InitialSymbolBrush");
                    break;

                case VerificationObjectState.Confirmed:
                    _symbol.CorrectedSymbolValue = string.Empty;
                    _stateBorder.Background = App.GetXamlBrush("ConfirmedSymbolBrush");
                    break;

                case VerificationObjectState.Postponed:
                    _symbol.CorrectedSymbolValue = Constants.PostponedSymbol;
                    _stateBorder.Background = App.GetXamlBrush("PostponedSymbolBrush");
                    break;

                case VerificationObjectState.Deleted:
                    _symbol.CorrectedSymbolValue = Constants.DeletedSymbol;
                    _stateBorder.Background = App.GetXamlBrush("DeletedSymbolBrush");
                    break;

                case VerificationObjectState.Corrected:
                    Assertions.ArgumentValid(!string.IsNullOrEmpty(_symbol.CorrectedSymbolValue));
                    _stateBorder.Background = App.GetXamlBrush("CorrectedSymbolBrush");
                    break;

                default:
                    Assertions.ArgumentValid(false);
                    break;
            }
        }

        /// <summary>
        /// Example: Confirmed leaves the value empty, so the overlay width is 0 and the bitmap
        /// shows fully. Postponed gives "?", so a 50x50 overlay shows "?" in the postponed brush.
        /// </summary>
        private void changeValue()
        {
            string imageUri = getValueImageUri();
            if (!string.IsNullOrEmpty(imageUri))
            {
                _valueImage.Source = new BitmapImage(new Uri(imageUri, UriKind.Relative));
                _translucentBorder.Child = _valueImage;
            }
            else
            {
                // Text is drawn with the same brush as the state background.
                _valueTextBlock.Foreground = _stateBorder.Background;
                _translucentBorder.Child = _valueTextBlock;
            }

            _translucentBorder.Width = string.IsNullOrEmpty(_symbol.CorrectedSymbolValue) ? 0 : Constants.SymbolBitmapSize;
            _translucentBorder.Height = _translucentBorder.Width;
        }

        /// <summary>
        /// Returns an image path only for the checked, unchecked and deleted strings. It also sets
        /// the text block's text as a side effect; any other value becomes the text itself.
        /// </summary>
        private string getValueImageUri()
        {
            String imageUri = String.Empty;

            switch (_symbol.CorrectedSymbolValue)
            {
                case Constants.CheckedSymbol:
                    imageUri = "Images/CheckedCheckmark.png";
                    _valueTextBlock.Text = "v";
                    break;

                case Constants.UncheckedSymbol:
                    imageUri = "Images/UncheckedCheckmark.png";
                    _valueTextBlock.Text = "o";
                    break;

                case Constants.DeletedSymbol:
                    imageUri = "Images/DeletedSymbol.png";
                    _valueTextBlock.Text = "x";
                    break;

                default:
                    _valueTextBlock.Text = _symbol.CorrectedSymbolValue;
                    break;
            }

            return imageUri;
        }

        /// <summary>
        /// Loads the page image by PageId and crops it to ContextRect. The full page bitmap is
        /// cleared once the crop exists. The crop is shown at half size, inset by the margin.
        /// </summary>
        private void createToolTipImage()
        {
            PageImage image = App.CurrentTask.PageImages.GetPageImage(_symbol.PageId);
            var bitmap = new PageBitmap(image);
            WriteableBitmapWrapper wb = bitmap.CreateCroppedBitmap(_symbol.ContextRect);
            bitmap.Clear();

            _toolTipImage = new Image();
            wb.SetAsSourceForImage(_toolTipImage);

            _toolTipImage.Width = DefaultToolTipZoom * _symbol.ContextRect.Width;
            _toolTipImage.Height = DefaultToolTipZoom * _symbol.ContextRect.Height;
            _toolTipImage.SetValue(Canvas.LeftProperty, ToolTipSymbolFrameMargin);
            _toolTipImage.SetValue(Canvas.TopProperty, ToolTipSymbolFrameMargin);
        }

        /// <summary>
        /// Example: SymbolRect.Left 120, ContextRect.Left 100 and width 30 give left 10 and width
        /// 0.5*30 + 6 = 21. The symbol itself sits at 3 + 10 = 13, so the frame surrounds it by 3
        /// pixels on each side.
        /// </summary>
        private Border createToolTipHighlight()
        {
            var highlight = new Border {
                Style = App.GetXamlStyle("ToolTipHighlightStyle"),
                Width = DefaultToolTipZoom * _symbol.SymbolRect.Width + 2 * ToolTipSymbolFrameMargin,
                Height = DefaultToolTipZoom * _symbol.SymbolRect.Height + 2 * ToolTipSymbolFrameMargin
            };

            // Clamped at 0 so a symbol starting before the context rect does not push the frame
            // outside the canvas.
            highlight.SetValue(Canvas.LeftProperty, Math.Max(0, DefaultToolTipZoom * (_symbol.SymbolRect.Left - _symbol.ContextRect.Left)));
            highlight.SetValue(Canvas.TopProperty, Math.Max(0, DefaultToolTipZoom * (_symbol.SymbolRect.Top - _symbol.ContextRect.Top)));
            return highlight;
        }

        #endregion
    }
}
