/*
 * Holds one page scan as PNG bytes and decodes it on demand into a WriteableBitmap for display or
 * cropping. createBitmap does the decoding, and rebuilds the bitmap whenever the page's color
 * setting in App.PageImages differs from the one used last time. In color mode it masks the page
 * with the matching template image, scaling that template from its fixed 300 resolution to the
 * page's resolution by bilinear interpolation. Clear drops the decoded bitmap so it is rebuilt on
 * next use, while the PNG bytes stay in memory.
 */
using System;
using System.IO;
using System.Windows.Controls;
using System.Windows.Media.Imaging;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class PageImage
  {
    protected const int PixelSizeInBytes = 4;       // R + G + B + position alpha
    private const int templateResolution = 300;

    private WriteableBitmap bitmapImage = null;     // will not be created if a download was not begun
    /// <summary>
    /// Records the color mode the current bitmap was built with; createBitmap compares it to decide
    /// whether to rebuild.
    /// </summary>
    private bool isColorBitmapImage = false;
    private int _pageId;
    private int _templateId;
    private int _sectionId;
    private int _pageIndex;
    private byte[] _pngImage;
    private Size _pageSize = Size.Empty;
    /// <summary>
    /// Unlike _pageSize, this is not reset by Clear, so it keeps the last known size across a
    /// rebuild.
    /// </summary>
    private Size _lastSize = Size.Empty;

    public PageImage( int pageId, Stream stream, int templateId = -1, int sectionId = -1, int pageIndex = -1 )
    {
      _pageId = pageId;
      _templateId = templateId;
      _sectionId = sectionId;
      _pageIndex = pageIndex;
      Assertions.ArgumentNotNull( stream != null );
      // The whole stream is read into memory; its length must be positive and is cast to Int32. If
      // Read returns 0 before all bytes arrive, the loop stops and the remaining bytes stay zero.
      Int32 length = (Int32) stream.Length;
      Assertions.ArgumentValid( length > 0 );

      _pngImage = new Byte[ length ];
      Int32 count = length;
      Int32 offset = 0;
      while ( count > 0 )
      {
        Int32 size = stream.Read( _pngImage, offset, count );
        if ( size == 0 )
          return;
        offset += size;
        count -= size;
      }
    } 

    #region Публичные свойства

    public Int32 Id
    {
      get
      {
        return _pageId;
      }
    }

    public Int32 TemplateId
    {
      get
      {
        return _templateId;
      }
    }

    public Int32 SectionId
    {
      get
      {
        return _sectionId;
      }
    }

    public Int32 PageIndex
    {
      get
      {
        return _pageIndex;
      }
    }

    public Byte[] PngImage
    {
      get
      {
        return _pngImage;
      }
    }

    public Size Size
    {
      get
      {
        return _pageSize;
      }
      set
      {
        _pageSize = value;
        _lastSize = value;
      }
    }

    public Size LastSize
    {
      get
      {
        return _lastSize;
      }
    }

    #endregion


    #region Public methods 

    public void SetAsSourceForImage( Image image )
    {
      Assertions.ArgumentNotNull( image != null );
      try
      {
        createBitmap();
        image.Source = bitmapImage;
      }
      catch ( Exception ex )
      {
        ApplicationLogger.WriteExceptionToLog( ex );

        GC.Collect();
        // After logging, a garbage collection is forced and the calling thread is blocked for 3000
        // ms; the image keeps its previous source.
        System.Threading.Thread.Sleep( 3000 );
      }
    }

    public void Crop( Rect rectToCrop, Image image )
    {
      Assertions.ArgumentNotNull( image != null );
      try
      {
        createBitmap();
        // Rect values are truncated to whole pixels and must lie inside the bitmap; an
        // out-of-range rectangle throws inside the try, is logged, and leaves the image unchanged.
        int left = (int) rectToCrop.Left;
        int top = (int) rectToCrop.Top;
        int width = (int) rectToCrop.Width;
        int height = (int) rectToCrop.Height;
        var bmp = new WriteableBitmap( width, height );
        for ( int i = 0; i < height; i++ )
        {
          // Pixels is an int array but Buffer.BlockCopy counts bytes, hence the factor of 4.
          // Example: for bitmap width 1000 and a rect with left 10, top 20 and width 100, row 0
          // starts at byte 4 * (1000 * 20 + 10) = 80040, and 400 bytes go to byte 0 of the new
          // bitmap.
          int offset = PixelSizeInBytes * ( ( bitmapImage.PixelWidth ) * ( top + i ) + left );
          int destOffset = PixelSizeInBytes * i * width;
          Buffer.BlockCopy( bitmapImage.Pixels, offset, bmp.Pixels, destOffset, PixelSizeInBytes * width );
        }
        image.Source = bmp;
      }
      catch ( Exception ex )
      {
        ApplicationLogger.WriteExceptionToLog( ex );
        GC.Collect();
      }
    }

    public void Clear()
    {
      if ( bitmapImage != null )
      {
        // Loading the one-pixel PNG into the existing bitmap replaces its page pixels, so an Image
        // still referencing this object no longer holds the full page.
        using ( var stream = new MemoryStream( WriteableBitmapWrapper.OnePixelPngImage ) )
        {
         bitmapImage.SetSource( stream );
        }
        bitmapImage = null;
        _pageSize = Size.Empty;
      }
    }

    #endregion

    #region Private implmementation

    private void createBitmap()
    {
      // Changing a page's color setting forces a fresh decode, because the template masking below
      // alters the pixels in place.
      var showInColor = App.PageImages.GetShowInColorForPage( _pageId );
      if ( bitmapImage != null && showInColor != isColorBitmapImage )
      {
        Clear();
      }  
      isColorBitmapImage = showInColor;

      if ( bitmapImage == null )
      {
        var decodedBitmap = new WriteableBitmap( 1, 1 );
        using ( var stream = new MemoryStream( _pngImage ) )
        {
          decodedBitmap.SetSource( stream );
        }
        bitmapImage = decodedBitmap;

        // The size is taken from the decoded pixels only when it is empty; a size set through the
        // Size property is kept.
        if (_pageSize.IsEmpty)
        {
          _pageSize = new Size(bitmapImage.PixelWidth, bitmapImage.PixelHeight);
          _lastSize = _pageSize;
        }

        // "Подмешиваем" шаблонное изображение, чтобы выделить поля
        var templImg = showInColor ? App.PageImages.GetTemplateImage(_templateId, _sectionId, _pageIndex) : null;
      
        if (templImg != null)
        {
          // The resolution comes from the open document's page information when available;
          // otherwise it equals the template's 300, which means no scaling.
          int resolution = templateResolution;
          if (App.DocumentEditor != null && App.DocumentEditor.Document != null)
          {
            var pageInfo = App.DocumentEditor.Document.GetPageInformation(_pageId);
            if (pageInfo != null)
            {
              resolution = pageInfo.Resolution;
            }
          }
          var templBitmap = new WriteableBitmap (1, 1);
          using ( var stream = new MemoryStream( templImg.PngImage ) )
          {
            templBitmap.SetSource( stream );
          }

          double coefficient = (double)resolution / (double)templateResolution;

          // Для корректной работы интерполяции нужно использовать разницу,
          // которая меньше единицы
          int bitmapWidth = Math.Min( bitmapImage.PixelWidth,
            (int)Math.Floor( (double)templBitmap.PixelWidth * coefficient ) - 1);
          // Example for both bounds: a template 2480 pixels wide at 300, with the page at 200,
          // gives a coefficient of 0.667 and floor(1653.3) - 1 = 1652. So x runs to 1651, which
          // maps to template x 2476.5 and reads columns 2476 and 2477, inside the template.
          int bitmapHeight = Math.Min( bitmapImage.PixelHeight,
            (int)Math.Floor( (double)templBitmap.PixelHeight * coefficient ) - 1);

          for ( int yBmp = 0; yBmp < bitmapHeight; yBmp++ )
          {
            for ( int xBmp = 0; xBmp < bitmapWidth; xBmp++ )
            {
              // The AND can only clear bits. With a scaled template the top byte is 0xFF, so the
              // page's top byte is kept. A white page pixel takes on the template's color, while
              // dark pixels stay dark.
              bitmapImage.Pixels[xBmp + yBmp * bitmapImage.PixelWidth] =
                bitmapImage.Pixels[xBmp + yBmp * bitmapImage.PixelWidth] &
                interpolateTemplatePixel(templBitmap, xBmp, yBmp, resolution);
            }
          }
        }
      }
    }

    private int interpolateTemplatePixel( WriteableBitmap templBitmap, int x, int y, int resolution )
    {
      // At equal resolutions the template pixel is used as is, without interpolation.
      if ( resolution == templateResolution )
      {
        return templBitmap.Pixels[x + y * templBitmap.PixelWidth];
      }

      double coefficient = (double)resolution / (double)templateResolution;

      // Maps the page coordinate back into template space. Example: resolution 200 gives a
      // coefficient of 2/3, so x = 5 becomes 7.5, blending columns 7 and 8 with weight 0.5 each;
      // channel values 100 and 200 give 150.
      double bitmapX = (double)x / coefficient;
      double bitmapY = (double)y / coefficient;

      // Координаты пикселей-четвёрок, у которых нужно взять цвет
      int x1 = (int)Math.Floor( bitmapX );
      int x2 = (int)Math.Ceiling( bitmapX );

      int y1 = (int)Math.Floor( bitmapY );
      int y2 = (int)Math.Ceiling( bitmapY );

      // Билинейная интепляция - для каждого цветового канала
      // нужно соханить отдельный байт 

      byte alpha11 = (byte)( templBitmap.Pixels[x1 + y1 * templBitmap.PixelWidth] >> 16 );
      byte alpha12 = (byte)( templBitmap.Pixels[x2 + y1 * templBitmap.PixelWidth] >> 16 );

      byte alpha21 = (byte)( templBitmap.Pixels[x1 + y2 * templBitmap.PixelWidth] >> 16 );
      byte alpha22 = (byte)( templBitmap.Pixels[x2 + y2 * templBitmap.PixelWidth] >> 16 );

      double upperA = alpha11 + ( alpha12 - alpha11 ) * ( bitmapX - x1 );
      double lowerA = alpha21 + ( alpha22 - alpha21 ) * ( bitmapX - x1 );

      byte resultAlpha = (byte)Math.Floor( upperA + ( lowerA - upperA ) * ( bitmapY - y1 ) );

      // Альфа-канал кончился

      byte red11 = (byte)( templBitmap.Pixels[x1 + y1 * templBitmap.PixelWidth] >> 8 );
      byte red12 = (byte)( templBitmap.Pixels[x2 + y1 * templBitmap.PixelWidth] >> 8 );

      byte red21 = (byte)( templBitmap.Pixels[x1 + y2 * templBitmap.PixelWidth] >> 8 );
      byte red22 = (byte)( templBitmap.Pixels[x2 + y2 * templBitmap.PixelWidth] >> 8 );

      double upperRed = red11 + ( red12 - red11 ) * ( bitmapX - x1 );
      double lowerRed = red21 + ( red22 - red21 ) * ( bitmapX - x1 );

      byte resultRed = (byte)Math.Floor( upperRed + ( lowerRed - upperRed ) * ( bitmapY - y1 ) );

      // И красный тоже кончился

      byte green11 = (byte)templBitmap.Pixels[x1 + y1 * templBitmap.PixelWidth];
      byte green12 = (byte)templBitmap.Pixels[x2 + y1 * templBitmap.PixelWidth];

      byte green21 = (byte)templBitmap.Pixels[x1 + y2 * templBitmap.PixelWidth];
      byte green22 = (byte)templBitmap.Pixels[x2 + y2 * templBitmap.PixelWidth];

      double upperGreen = green11 + ( green12 - green11 ) * ( bitmapX - x1 );
      double lowerGreen = green21 + ( green22 - green21 ) * ( bitmapX - x1 );

      byte resultGreen = (byte)Math.Floor( upperGreen + ( lowerGreen - upperGreen ) * ( bitmapY - y1 ) );

      // Формируем результирующий цвет
      byte resultNoAlpha = (byte)( 255 );
      // Each of the three lower bytes (bits 16-23, 8-15 and 0-7) is interpolated separately and
      // repacked in the same position under a fixed 0xFF top byte.
      return resultNoAlpha << 24 | resultAlpha << 16 | resultRed << 8 | resultGreen;
    }
    #endregion
  }
}
