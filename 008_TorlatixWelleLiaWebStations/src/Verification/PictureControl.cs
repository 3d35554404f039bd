using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Представляет собой контрол, предназначенный для отображения картинка в виде поля
	/// </summary>
	public partial class PictureControl : FieldControl
	{
		/// <summary>
		/// Cropped fragments are shown at a third of their region height.
		/// </summary>
		public const double DefaultPictureZoom = 0.33; // 100% zoom is too much for this field type

		private VerificationDocument _document;
		private readonly TextBlock _nameTextBlock = new TextBlock();
		private readonly Image _image = new Image();
		public Border ImageBorder = new Border();


		/// <summary>
		/// Инициализирует новый экземпляр класса <see cref="PictureControl"/>.
		/// </summary>
		/// <param name="field">Поле документа, для которого создается контрол.</param>
		/// <param name="parent">Родительский контрол.</param>
		/// <param name="document">Документ верификации, содержащий данное поле.</param>
		/// <param name="skipControlAdding">Если <c>true</c>, контрол создается без подчиненных контролов (например 
		/// контрола подписи поля).</param>
		public PictureControl(DocumentField field, FieldControl parent, VerificationDocument document, bool skipControlAdding = false)
			: base(field, parent, skipControlAdding)
		{
			Assertions.ArgumentNotNull(document != null);
			_document = document;

			// Настраиваем контролы
			_nameTextBlock.Style = App.GetXamlStyle("FieldNameTextBlockStyle");
			UpdateFieldName(_nameTextBlock);
			NameTextBlock.MouseLeftButtonDown += nameTextBlockClicked;

			_image.Style = App.GetXamlStyle("PictureFieldImage");

			ImageBorder.Style = App.GetXamlStyle("PictureFieldImageBorderStyle");
			ImageBorder.MouseLeftButtonDown += borderClicked;
			ImageBorder.Child = _image;
			ImageBorder.BorderBrush = ColorTools.BlackBrush;

			// Подписываемся на события, чтобы отслеживать появление информации о поле
			FieldRegion matchedRegion = findFirstMatchedRegion();
			// Without a matched region the border gets the placeholder size until a region
			// appears.
			updateImageSize(matchedRegion != null ? matchedRegion.Rectangles[0].Height : 0);
			field.RegionChanged += fieldRegionChanged;
		}

		#region Методы, которые нужно переопределить в наследниках

		/// <summary>
		/// Освобождает ресурсы контрола и отписывается от его событий.
		/// </summary>
		public void Clear()
		{
			// Must be called when the control is dropped; otherwise the field keeps a reference to
			// it through RegionChanged.
			Field.RegionChanged -= fieldRegionChanged;
		}


		/// <summary>
		/// Возвращает текстовое название поля, отображаемое на контроле.
		/// </summary>
		public TextBlock NameTextBlock
		{
			get { return _nameTextBlock; }
		}
		#endregion

		#region Методы

		/// <summary>
		/// Добавляет контрол в родительскую таблицу грида. Метод должен добавлять только действующие контролы. Пропущенные
		/// контролы должны быть проигнорированы.
		/// </summary>
		public override void AddControlToParentGrid()
		{
			if (SkipControlAdding)
				return;

			AddRowToGrid(_nameTextBlock, ImageBorder, ParentGrid, Field.IsInstance ? Field.GetIndex() : -1);

			ShowPicture();
		}


		/// <summary>
		/// Вызывается при получении данным контролом фокуса ввода.
		/// </summary>
		public override void Focus()
		{
			// The brush doubles as a focus flag, so repeated calls do not shrink the margin again.
			if (ImageBorder.BorderBrush == ColorTools.BlackBrush)
			{
				ImageBorder.BorderBrush = App.GetXamlBrush("FieldFocusBorderBrush");
				ImageBorder.BorderThickness = new Thickness(2);
				Thickness margin = ImageBorder.Margin;
				// The border grows by 1 on each side, so the margin shrinks by 1 to keep the image
				// in place.
				ImageBorder.Margin = new Thickness(margin.Left - 1.0, margin.Top - 1.0, margin.Right - 1.0, margin.Bottom - 1.0); // чтобы не было смещения
			}
		}


		/// <summary>
		/// Вызывается при потере данным контролом фокуса ввода.
		/// </summary>
		public override void FocusLost()
		{
			if (ImageBorder.BorderBrush != ColorTools.BlackBrush)
			{
				ImageBorder.BorderBrush = ColorTools.BlackBrush;
				ImageBorder.BorderThickness = new Thickness(1);
				Thickness margin = ImageBorder.Margin;
				// Reverses the shift made in Focus.
				ImageBorder.Margin = new Thickness(margin.Left + 1.0, margin.Top + 1.0, margin.Right + 1.0, margin.Bottom + 1.0); // чтобы не было смещения
			}
		}


		/// <summary>
		/// Возвращает Y-координату верхней границы контрола.
		/// </summary>
		/// <param name="rootGrid">Корневой контрол, в котором происходит рисование.</param>
		/// <returns>Координату верхней границы.</returns>
		public override double GetControlTopOffset(Grid rootGrid)
		{
			GeneralTransform relative = _image.TransformToVisual(rootGrid);
			Point destinationPoint = relative.Transform(new Point(0, 0));
			return destinationPoint.Y;
		}


		/// <summary>
		/// Возвращает Y-координату нижней границы контрола.
		/// </summary>
		/// <param name="rootGrid">Корневой контрол, в котором происходит рисование.</param>
		/// <returns>Координату нижней границы.</returns>
		public override double GetControlBottomOffset(Grid rootGrid)
		{
			GeneralTransform relative = _image.TransformToVisual(rootGrid);
			Point destinationPoint = relative.Transform(new Point(0, 0));
			return destinationPoint.Y + _image.ActualHeight;
		}


		/// <summary>
		/// Возвращает X-координату левой границы контрола.
		/// </summary>
		/// <param name="rootGrid">Корневой контрол, в котором происходит рисование.</param>
		/// <returns>Координату левой границы.</returns>
		public override double GetControlLeftOffset(Grid rootGrid)
		{
			GeneralTransform relative = _image.TransformToVisual(rootGrid);
			Point destinationPoint = relative.Transform(new Point(0, 0));
			return destinationPoint.X;
		}


		/// <summary>
		/// Возвращает X-координату правой границы контрола.
		/// </summary>
		/// <param name="rootGrid">Корневой контрол, в котором происходит рисование.</param>
		/// <returns>Координату правой границы.</returns>
		public override double GetControlRightOffset(Grid rootGrid)
		{
			GeneralTransform relative = _image.TransformToVisual(rootGrid);
			Point destinationPoint = relative.Transform(new Point(0, 0));
			return destinationPoint.X + _image.ActualWidth;
		}


		/// <summary>
		/// Сохраняет значения в поле документа.
		/// </summary>
		public override void SaveValueToDocumentField()
		{ }


		/// <summary>
		/// Обновляет контрол из поля документа.
		/// </summary>
		public override void UpdateFromDocumentField()
		{
			UpdateFieldName(_nameTextBlock);
			ShowPicture();
		}


		/// <summary>
		/// Подтверждает значение поля.
		/// </summary>
		public override void ConfirmField()
		{ }


		/// <summary>
		/// Задает размер шрифта для всех текстовых контролов.
		/// </summary>
		public override void UpdateFieldTextSize()
		{
			SetControlFontSize(_nameTextBlock, null, false);
		}

		#endregion

		#region Методы, которые реализует базовый класс

		/// <summary>
		/// Отображает нужную для поля картинку.
		/// </summary>
		protected void ShowPicture()
		{
			FieldRegion matchedRegion = findFirstMatchedRegion();

			if (matchedRegion == null)
			{
				_image.Source = null;
				updateImageSize(0);
				return;
			}

			// Display is queued with the page images instead of done now; delayedShowPicture looks
			// up the region again when it runs.
			App.PageImages.AddDelayedShowingPicture(delayedShowPicture);
		}


		/// <summary>
		/// Обновляет картинку.
		/// </summary>
		public void UpdatePicture()
		{
			delayedShowPicture();
		}
		#endregion

		#region Вспомогательные методы


		private void delayedShowPicture()
		{
			FieldRegion matchedRegion = findFirstMatchedRegion();

			if (matchedRegion == null)
			{
				_image.Source = null;
				updateImageSize(0);
				return;
			}

			int pageId = matchedRegion.PageId;
			// The page image is cropped from the cache when present; otherwise it is loaded and
			// ShowPicture runs again after load.
			PageImage pageImage = App.PageImages.GetPageImage(pageId); // Ищем в PageImageCollection            
			if (pageImage != null)
			{
				cropPicture(pageImage);
				return;
			}
			else
			{
				// Данных о странице нет - загружаем по сети
				int templateId = _document.Template != null ? _document.Template.Id : -1;
				int tableFieldId = -1;
				int pageInTableIndex = -1;
				PageInformation pageInfo = _document.GetPageInformation(pageId);
				if (pageInfo != null && pageInfo.Section != null)
				{
					tableFieldId = pageInfo.Section.TemplateField.Id;
					int i = 0;
					// pageInTableIndex is the position of the page among the section's pages,
					// found by scanning in order.
					foreach (int currentPageId in pageInfo.Section.PageIds)
					{
						if (currentPageId == pageId)
						{
							pageInTableIndex = i;
							break;
						}
						++i;
					}
				}

				// Without page information the page image cannot be requested.
				if (pageInfo == null)
				{
					_image.Source = null;
					updateImageSize(0);
					return;
				}

				FileServiceRequestArguments args = FileServiceRequestArguments.CreateForLoadPageImage(
					App.GeneralInformation.FileServiceUri,
					_document.Information.SessionId,
					_document.Information.ProjectId,
					_document.Information.BatchId,
					pageId,
					pageInfo.Version,
					App.PageImages.GetShowInColorForPage(pageId),
					pageInfo.HasColorImage,
					templateId,
					tableFieldId,
					pageInTableIndex);

				var request = new FileServiceRequest(args);
				request.PageImageLoaded += documentPageImageLoaded;
				request.DoRequest();
			}
		}


		private FieldRegion findFirstMatchedRegion()
		{
			// Only the first matched region is shown; later ones are ignored.
			foreach (FieldRegion region in Field.Regions)
			{
				if (region.IsMatched)
					return region;
			}

			return null;
		}


		private void updateImageSize(double height)
		{
			if (height <= 0)
			{
				// Placeholder size from MinHeight: with MinHeight 10 the border is 20 high and 40
				// wide.
				ImageBorder.Height = 2 * ImageBorder.MinHeight;
				ImageBorder.Width = 4 * ImageBorder.MinHeight;

				return;
			}

			// NaN restores automatic sizing so the border follows the image height.
			ImageBorder.Height = double.NaN;
			ImageBorder.Width = double.NaN;
			_image.Height = DefaultPictureZoom * height;
		}


		private void documentPageImageLoaded(object sender, PageImageLoadedEventArgs e)
		{
			// The result is dropped when the editor is gone.
			if (App.DocumentEditor == null)
				return;

			if (!e.IsSuccessful)
			{
				ApplicationLogger.WriteExceptionToLog(e.Error);
				return;
			}

			// Теперь можно отображать необходимые данные
			ShowPicture();
		}


		// Вырезаем из изображения страницы фрагмент поля и подгоняем размер картинки
		private void cropPicture(PageImage pageImage)
		{
			FieldRegion matchedRegion = findFirstMatchedRegion();

			// Only the first rectangle of the region is cropped and used for size.
			pageImage.Crop(matchedRegion.Rectangles[0], _image);

			updateImageSize(matchedRegion.Rectangles[0].Height);
		}
		#endregion

		#region Обработчики событий


		// Щелчок по картинке
		private void borderClicked(object sender, MouseButtonEventArgs e)
		{
			App.DocumentEditor.ActiveField = Field;
		}


		// Изменение фрагмента на странице
		private void fieldRegionChanged(object sender, System.EventArgs e)
		{
			UpdateFieldName(_nameTextBlock);
			ShowPicture();
		}
		#endregion
	}
}
