/////////////////////////////////////////////////////////////////////////////////
//
// Class UserSettings
//
/////////////////////////////////////////////////////////////////////////////////

using System;
using System.IO;
using System.IO.IsolatedStorage;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Per-user preferences stored in application isolated storage as a text file with one value
    /// per line. Most setters rewrite the whole file on each change, and several then raise an
    /// event. LoadFromIsolatedStorage returns defaults when the file is missing or cannot be read.
    /// </summary>
    public class UserSettings
    {
        public const string UserSettingsFileName = "UserSettings.txt";
        public const int SilverlightResolutionInDpi = 96;

        /// <summary>
        /// Bounds enforced by the two zoom setters and by newZoomPercentage.
        /// </summary>
        public const int MinImageZoomPercentage = 5;
        public const int MaxImageZoomPercentage = 400;

        public const int MouseImageZoomDelta = 10;
        /// <summary>
        /// Multipliers applied at each step by newZoomPercentage: a keyboard step changes zoom by
        /// about 30% and a mouse step by about 15%.
        /// </summary>
        const double _keyboardZoomFactor = 1.3;
        const double _mouseZoomFactor = 1.15;

		private int _documentEditorPageImageZoomPercentage = 100;
		private int _thumbnailViewPageImageZoomPercentage = 100;
        private bool _goToNextUncertainFieldOnConfirm = true;
        private bool _goToNextUnmatchedFieldOnMatch = false;
        private ObjectSize _fieldTextSize = ObjectSize.Medium;
        private int _lastSessionId = 0;
        private int _errorViewColumnWidth = 300;
        private int _errorViewRowHeight = 300;
        /// <summary>
        /// Has no initializer, so it stays 0 until it is loaded or set.
        /// </summary>
        private int _pageImageViewColumnWidth;
        private int _regionViewColumnWidth = 300;
        private int _regionViewRowHeight = 300;
        private int _poItemsRowHeight = 99;
        private bool _alwaysShowColorPageImages = false;
        private PageImageLocationMode _pageImageLocation;

        public bool GoToNextUncertainFieldOnConfirm
        {
            get { return _goToNextUncertainFieldOnConfirm; }
            // Unlike most setters, these two save even when the value has not changed.
            set { _goToNextUncertainFieldOnConfirm = value; SaveToIsolatedStorage(); }
        }

        public bool GoToNextUnmatchedFieldOnMatch
        {
            get { return _goToNextUnmatchedFieldOnMatch; }
            set { _goToNextUnmatchedFieldOnMatch = value; SaveToIsolatedStorage(); }
		}

        public ObjectSize FieldTextSize
        {
            get { return _fieldTextSize; }
            set { if (_fieldTextSize == value) return; _fieldTextSize = value; SaveToIsolatedStorage(); FieldTextSizeChanged(this, EventArgs.Empty); }
        }

        public int LastSessionId
        {
            get { return _lastSessionId; }
            // Kept only in memory. There is no save here, and saveToStream writes 0 in this slot,
            // so after a save and reload the value reads back as 0.
            set { if (_lastSessionId != value) _lastSessionId = value; }
        }

        public int ErrorViewColumnWidth
        {
            get { return _errorViewColumnWidth; }
            set { if (_errorViewColumnWidth != value) { _errorViewColumnWidth = value; SaveToIsolatedStorage(); } }
        }

        public int ErrorViewRowHeight
        {
            get { return _errorViewRowHeight; }
            set 
            { 
                if (_errorViewRowHeight == value)
                    return; 
                _errorViewRowHeight = value;
                SaveToIsolatedStorage();   
            }
        }

        public int PageImageViewColumnWidth
        {
            get { return _pageImageViewColumnWidth; }
            set { if (_pageImageViewColumnWidth != value) { _pageImageViewColumnWidth = value; SaveToIsolatedStorage(); } }
        }
        public int RegionViewColumnWidth
        {
            get { return _regionViewColumnWidth; }
            set { if (_regionViewColumnWidth != value) { _regionViewColumnWidth = value; SaveToIsolatedStorage(); } }
        }

        public int RegionViewRowHeight
        {
            get { return _regionViewRowHeight; }
            set { if (_regionViewRowHeight != value) { _regionViewRowHeight = value; SaveToIsolatedStorage(); } }
        }

        public int POItemsRowHeight
        {
            get { return _poItemsRowHeight; }
            set { if (_poItemsRowHeight != value) { _poItemsRowHeight = value; SaveToIsolatedStorage(); } }
        }

        public bool AlwaysShowColorPageImages
        {
            get { return _alwaysShowColorPageImages; }
            set { if (_alwaysShowColorPageImages != value) { _alwaysShowColorPageImages = value; SaveToIsolatedStorage(); AlwaysShowColorPageImagesChanged(this,EventArgs.Empty); } }
        }

        public PageImageLocationMode PageImageLocation
        {
            get { return _pageImageLocation; }
            set { if (_pageImageLocation != value) { _pageImageLocation = value; SaveToIsolatedStorage(); PageImageLocationChanged(this,EventArgs.Empty); } }
        }

        public UserSettings()
        {
        }
        
        /// <summary>
        /// A missing file gives defaults. Any exception while opening or parsing is logged and also
        /// gives defaults, so a malformed file yields a fresh instance instead of an exception.
        /// </summary>
        public static UserSettings LoadFromIsolatedStorage()
        {
            try
            {
                using (IsolatedStorageFile appStorage = IsolatedStorageFile.GetUserStoreForApplication())
                {
                    if (!appStorage.FileExists(UserSettingsFileName))
                        return new UserSettings();

                    using (IsolatedStorageFileStream stream = appStorage.OpenFile(UserSettingsFileName, FileMode.Open, FileAccess.Read, FileShare.Read))
                    using (StreamReader reader = new StreamReader(stream))
                        return loadFromStream(reader);
                }
            }
            catch (Exception ex)
            {
                ApplicationLogger.WriteExceptionToLog(ex);
                return new UserSettings();
            }
        }

        /// <summary>
        /// Reads fields in exactly the order saveToStream writes them, so the two methods must
        /// change together. The first 13 lines are mandatory: a missing line makes ReadLine return
        /// null, Parse throws, and the caller falls back to defaults. The 14th line is optional, so
        /// an older file without it keeps the default row height of 99.
        /// </summary>
        static UserSettings loadFromStream(StreamReader reader)
        {
            UserSettings result = new UserSettings();
            result._documentEditorPageImageZoomPercentage = int.Parse(reader.ReadLine());
            result._thumbnailViewPageImageZoomPercentage = int.Parse(reader.ReadLine());
            result._goToNextUncertainFieldOnConfirm = bool.Parse(reader.ReadLine());
            result._goToNextUnmatchedFieldOnMatch = bool.Parse(reader.ReadLine());
            // Enums are stored as their integer values.
            result._fieldTextSize = (ObjectSize)int.Parse(reader.ReadLine());
            result._lastSessionId = int.Parse(reader.ReadLine());
            result._errorViewColumnWidth = int.Parse(reader.ReadLine());
            result._errorViewRowHeight = int.Parse(reader.ReadLine());
            result._pageImageViewColumnWidth = int.Parse(reader.ReadLine());
            result._regionViewColumnWidth = int.Parse(reader.ReadLine());
            result._regionViewRowHeight = int.Parse(reader.ReadLine());
            result._alwaysShowColorPageImages = bool.Parse(reader.ReadLine());
            result._pageImageLocation = (PageImageLocationMode)int.Parse(reader.ReadLine());
            var poItemsRowHeight = reader.ReadLine();
            if (poItemsRowHeight != null)
                result._poItemsRowHeight = int.Parse(poItemsRowHeight);
            return result;
        }

        /// <summary>
        /// FileMode.Create truncates, so every save rewrites the whole file. Errors are logged and
        /// the in-memory values stay as they were set.
        /// </summary>
        public void SaveToIsolatedStorage()
        {
            try
            {
                using (IsolatedStorageFile appStorage = IsolatedStorageFile.GetUserStoreForApplication())
                using (IsolatedStorageFileStream stream = appStorage.OpenFile(UserSettingsFileName, FileMode.Create, FileAccess.Write, FileShare.Read))
                using (StreamWriter writer = new StreamWriter(stream))
                    saveToStream(writer);
            }
            catch (Exception ex)
            {
                ApplicationLogger.WriteExceptionToLog(ex);
            }
        }

        void saveToStream(StreamWriter writer)
        {
            writer.WriteLine(_documentEditorPageImageZoomPercentage);
            writer.WriteLine(_thumbnailViewPageImageZoomPercentage);
            writer.WriteLine(_goToNextUncertainFieldOnConfirm);
            writer.WriteLine(_goToNextUnmatchedFieldOnMatch);
            writer.WriteLine((int)_fieldTextSize);
            // Writes 0 in the slot that loadFromStream reads as _lastSessionId, which keeps the
            // later lines aligned; the current session id is not stored.
            writer.WriteLine(0);
            writer.WriteLine(_errorViewColumnWidth);
            writer.WriteLine(_errorViewRowHeight);
            writer.WriteLine(_pageImageViewColumnWidth);
            writer.WriteLine(_regionViewColumnWidth);
            writer.WriteLine(_regionViewRowHeight);
            writer.WriteLine(_alwaysShowColorPageImages);
            writer.WriteLine((int)_pageImageLocation);
            // Written last because loadFromStream treats this line as optional.
            writer.WriteLine(_poItemsRowHeight);
        }

        public int DocumentEditorPageImageZoomPercentage
        {
            get { return _documentEditorPageImageZoomPercentage; }
            set
            {
                // An equal value returns before validation, with no save and no event. Any other
                // value is checked against the 5 to 400 range before it is stored.
                if (_documentEditorPageImageZoomPercentage == value) return;
                Assertions.ArgumentValid(value >= MinImageZoomPercentage);
                Assertions.ArgumentValid(value <= MaxImageZoomPercentage);
                _documentEditorPageImageZoomPercentage = value;
                SaveToIsolatedStorage();
				DocumentEditorPageImageZoomPercentageChanged(this, EventArgs.Empty);
            }
        }

        public int ThumbnailViewPageImageZoomPercentage
        {
            get { return _thumbnailViewPageImageZoomPercentage; }
            set
            {
                if (_thumbnailViewPageImageZoomPercentage == value) return;
                Assertions.ArgumentValid(value >= MinImageZoomPercentage);
                Assertions.ArgumentValid(value <= MaxImageZoomPercentage);
                _thumbnailViewPageImageZoomPercentage = value;
                SaveToIsolatedStorage();
				ThumbnailViewPageImageZoomPercentageChanged(this, EventArgs.Empty);
            }
        }

		/// <summary>
		/// Each event starts with an empty delegate, so the setters can raise it without a null
		/// check.
		/// </summary>
		public event EventHandler DocumentEditorPageImageZoomPercentageChanged = delegate {};
        public event EventHandler FieldTextSizeChanged = delegate { };
        
        public event EventHandler ThumbnailViewPageImageZoomPercentageChanged = delegate { };
        public event EventHandler AlwaysShowColorPageImagesChanged = delegate { };
        public event EventHandler PageImageLocationChanged = delegate { };

		/// <summary>
		/// Reads the current zoom from this instance but stores the result through
		/// App.CurrentUserSettings, so the range check, save and change event run on that instance.
		/// </summary>
		public void DocumentEditorChangeImageZoomByMouse(bool isIncrease)
		{
            App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage =
				newZoomPercentage(_documentEditorPageImageZoomPercentage, isIncrease, _mouseZoomFactor);
		}

		public void ThumbnailViewChangeImageZoomByMouse(bool isIncrease)
		{
			App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage =
				newZoomPercentage(_thumbnailViewPageImageZoomPercentage, isIncrease, _mouseZoomFactor);
		}

		public void DocumentEditorChangeImageZoomByKeyboard(bool isIncrease)
		{
			App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage =
				newZoomPercentage(_documentEditorPageImageZoomPercentage, isIncrease, _keyboardZoomFactor);
		}

		public void ThumbnailViewChangeImageZoomByKeyboard(bool isIncrease)
		{
			App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage =
				newZoomPercentage(_thumbnailViewPageImageZoomPercentage, isIncrease, _keyboardZoomFactor);
		}

		/// <summary>
		/// Multiplies or divides the zoom by zoomFactor and clamps the result to 5 to 400; the
		/// extra ±1 keeps small values moving after rounding. For example, 100 up by keyboard gives
		/// round(131) = 131, and 100 down gives round(75.92) = 76. 6 down by mouse gives
		/// round(4.22) = 4, which is raised to 5. 390 up by mouse gives about 450, which is capped
		/// at 400.
		/// </summary>
		static int newZoomPercentage(int oldZoomPercentage, bool isIncrease, double zoomFactor)
		{
            // At a limit in the requested direction the value comes back unchanged; for example,
            // 400 with isIncrease stays 400.
            if ((oldZoomPercentage > MinImageZoomPercentage && !isIncrease) || (oldZoomPercentage < MaxImageZoomPercentage && isIncrease))
			{
				if (isIncrease)
					return Math.Min(MaxImageZoomPercentage, (int)Math.Round((oldZoomPercentage * zoomFactor + 1)));

				return Math.Max(MinImageZoomPercentage, (int)Math.Round((oldZoomPercentage / zoomFactor - 1)));
			}
			return oldZoomPercentage;
		}
    }
}
