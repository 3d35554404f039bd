/*
 * Keeps per-user view and editing preferences and persists them in the application's isolated
 * storage as one fixed 16-character string. Every public setter stores its value and then rewrites
 * the whole file through SaveToIsolatedStorage, and two setters raise change events first.
 * LoadFromIsolatedStorage reads the file back through the private parsing constructor. It falls
 * back to default values when the file is missing, unreadable or malformed. Serialize and the
 * parsing constructor must agree position by position on the layout, so a new setting needs a new
 * index in both and an updated length check.
 */
using System;
using System.Linq;
using System.Text;
using System.IO;
using System.IO.IsolatedStorage;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public class UserSettings
    {
        /// <summary>
        /// Defaults are every flag false, zoom 100 percent and symbol size Normal. Nothing is
        /// written to storage until a setter runs.
        /// </summary>
        public UserSettings()
        {
        }

        /// <summary>
        /// An exclusive upper bound, so the largest accepted zoom is 9999, which still fits the
        /// four digits Serialize reserves for it.
        /// </summary>
        private const int MaxImageZoomPercentage = 10000;

        public bool ShowPageImagePane
        {
            get { return _showPageImagePane; }
            set 
            { 
                _showPageImagePane = value;
                // Each change rewrites the complete settings string, not just this flag.
                SaveToIsolatedStorage();
            }
        }
        private bool _showPageImagePane;

        public bool ShowSimilarFieldPane
        {
            get { return _showSimilarFieldPane; }
            set 
            { 
                _showSimilarFieldPane = value;
                SaveToIsolatedStorage();
            }
        }
        private bool _showSimilarFieldPane;

        public bool ShowTaskInformationPane
        {
            get { return _showTaskInformationPane; }
            set 
            { 
                _showTaskInformationPane = value;
                SaveToIsolatedStorage();
            }
        }
        private bool _showTaskInformationPane;

        public bool ShowTaskCommentPane
        {
            get { return _showTaskCommentPane; }
            set 
            { 
                _showTaskCommentPane = value;
                SaveToIsolatedStorage();
            }
        }
        private bool _showTaskCommentPane;

        /// <summary>
        /// Has no setter; it changes only by loading a stored string whose position 4 is '1'.
        /// </summary>
        public bool ShowColorPageImages
        {
            get { return _showColorPageImages; }
        }
        private bool _showColorPageImages;

        public int PageImageZoomPercentage
        {
            get { return _pageImageZoomPercentage; }
            set 
            { 
                // Accepts 1 to 9999 percent.
                Assertions.ArgumentValid(value > 0 && value < MaxImageZoomPercentage);
                _pageImageZoomPercentage = value;
                SaveToIsolatedStorage();
            }
        }
        private int _pageImageZoomPercentage = 100;

        /// <summary>
        /// Read-only here; it is set only from the single digit at position 9 of a stored string.
        /// </summary>
        public VerificationSymbolSize SymbolSize
        {
            get { return _symbolSize; }
        }
        private VerificationSymbolSize _symbolSize = VerificationSymbolSize.Normal;

        public event EventHandler ShowSpecialSymbolsChanged;

        public bool ShowSpecialSymbols
        {
            get { return _showSpecialSymbols; }
            set
            {
                _showSpecialSymbols = value;
                // Handlers run before the file is written, so they see the new value while storage
                // still holds the old one.
                if (ShowSpecialSymbolsChanged != null)
                    ShowSpecialSymbolsChanged(this, EventArgs.Empty);
                SaveToIsolatedStorage();
            }
        }
        private bool _showSpecialSymbols;

        public event EventHandler IsInsertCursorChanged;

        // Режим редактирования поля: вставка или замена. 
        public bool IsInsertCursorInFieldEditor
        {
            get { return _isInsertCursorInFieldEditor; }
            set
            {
                _isInsertCursorInFieldEditor = value;
                // As with ShowSpecialSymbols, listeners are notified before the save.
                if (IsInsertCursorChanged != null)
                    IsInsertCursorChanged(this, EventArgs.Empty);
                SaveToIsolatedStorage();
            }
        }
        private bool _isInsertCursorInFieldEditor;

        // Выбираются все отмеченные на изображении галочки сразу
        // или только одна?
        public bool IsMultipleSelectionForCheckmarks
        {
            get { return _isMultipleSelectionForCheckmarks; }
            set 
            {
                _isMultipleSelectionForCheckmarks = value;
                SaveToIsolatedStorage();
            }
        }
        private bool _isMultipleSelectionForCheckmarks;

        // Нужно ли сохранять значение предыдущего свойства при следующем
        // запуске приложения?
        public bool ShouldSaveSelectionModeForCheckmarks
        {
            get { return _shouldSaveSelectionModeForCheckmarks; }
            set
            {
                _shouldSaveSelectionModeForCheckmarks = value;
                SaveToIsolatedStorage();
            }
        }
        private bool _shouldSaveSelectionModeForCheckmarks;

        //////////////////////////////////////////////////////////////////////
        // Выделение слов в полях ввода с клавиатуры
        //////////////////////////////////////////////////////////////////////

        // Нужно ли выделять первый неуверенно распознанный символ? Другие
        // варианты: выделять весь текст поля или поставить курсор на позицию
        // в конце поля. В случае, когда в поле 1 символ, выделяется вообще
        // весь текст поля.
        public bool SelectFirstUncertainCharacter
        {
            get { return _selectFirstUncertatinCharacter; }
            set 
            { 
                _selectFirstUncertatinCharacter = value;
                SaveToIsolatedStorage();
            }
        }
        private bool _selectFirstUncertatinCharacter;

        // Нужно ли выделять весь текст поля? Если так, то эта настройка имеет
        // приоритет перед настройкой SelectFirstUncertainCharacter. Этот
        // режим имеет смысл установить, если надо верифицировать текст малой
        // длины.
        public bool SelectWholeFieldText
        {
            get { return _selectWholeFieldText; }
            set 
            { 
                _selectWholeFieldText = value;
                SaveToIsolatedStorage();
            }
        }
        private bool _selectWholeFieldText;

        ////////////////////////////////////////////////////////////////////// 

        public string Serialize()
        {
            // The layout is: positions 0 to 4 are flags, 5 to 8 are the zoom padded to four
            // digits, 9 is the symbol size, and 10 to 15 are flags, each flag being '1' or '0'.
            // For example, only ShowPageImagePane on, zoom 250 and symbol size 1 gives
            // 1000002501000000.
            StringBuilder result = new StringBuilder(16);

            result.Append(serializeBool(_showPageImagePane)); // 0: ShowPageImagePane
            result.Append(serializeBool(_showSimilarFieldPane)); // 1: ShowSimilarFieldPane
            result.Append(serializeBool(_showTaskInformationPane)); // 2: ShowTaskInformationPane
            result.Append(serializeBool(_showTaskCommentPane)); // 3: ShowTaskCommentPane
            result.Append(serializeBool(_showColorPageImages)); // 4: ShowColorPageImages
            result.AppendFormat("{0:0000}", _pageImageZoomPercentage); // 5 4: PageImageZoomPercentage
            // Appends the enum's integer value; the string stays at 16 characters only while that
            // value is a single digit.
            result.Append((int)_symbolSize); // 9: SymbolSize
            result.Append(serializeBool(_showSpecialSymbols)); // 10: ShowSpecialSymbols
            result.Append(serializeBool(_isInsertCursorInFieldEditor)); // 11: IsInsertCursorInFieldEditor

            result.Append(serializeBool(_isMultipleSelectionForCheckmarks)); // 12: IsMultipleSelectionForCheckmarks
            result.Append(serializeBool(_shouldSaveSelectionModeForCheckmarks)); // 13: ShouldSaveSelectionModeForCheckmarks
            result.Append(serializeBool(_selectFirstUncertatinCharacter)); // 14: SelectFirstUncertainCharacter
            result.Append(serializeBool(_selectWholeFieldText)); // 15: SelectWholeFieldText

            return result.ToString();
        }

        public static UserSettings Deserialize(string source)
        {
            // The public entry for parsing; exceptions from the private constructor propagate to
            // the caller.
            return new UserSettings(source);
        }

        private UserSettings(string source)
        {
            // The length must be exactly 16, matching Serialize's output.
            Assertions.ArgumentValid(source != null && source.Length == 16);

            // Fields are assigned directly rather than through the setters, so loading raises no
            // change events and does not rewrite the file.
            _showPageImagePane = deserializeBool(source[0]); // 0: ShowPageImagePane
            _showSimilarFieldPane = deserializeBool(source[1]); // 1: ShowSimilarFieldPane
            _showTaskInformationPane = deserializeBool(source[2]); // 2: ShowTaskInformationPane
            _showTaskCommentPane = deserializeBool(source[3]); // 3: ShowTaskCommentPane
            _showColorPageImages = deserializeBool(source[4]); // 4: ShowColorPageImages
            // Int32.Parse throws if the four zoom characters are not a number, and
            // LoadFromIsolatedStorage catches that and returns defaults. For example, 0250 yields
            // 250.
            _pageImageZoomPercentage = deserializeInt(source.Substring(5, 4)); // 5 4: PageImageZoomPercentage
            _symbolSize = (VerificationSymbolSize)deserializeInt(source[9].ToString()); // 9: SymbolSize
            _showSpecialSymbols = deserializeBool(source[10]); // 10: ShowSpecialSymbols
            _isInsertCursorInFieldEditor = deserializeBool(source[11]); // 11: IsInsertCursorInFieldEditor

            _isMultipleSelectionForCheckmarks = deserializeBool(source[12]); // 12: IsMultipleSelectionForCheckmarks
            _shouldSaveSelectionModeForCheckmarks = deserializeBool(source[13]); // 13: ShouldSaveSelectionModeForCheckmarks
            _selectFirstUncertatinCharacter = deserializeBool(source[14]); // 14: SelectFirstUncertainCharacter
            _selectWholeFieldText = deserializeBool(source[15]); // 15: SelectWholeFieldText
        }

        private char serializeBool(bool value)
        {
            return value ? '1' : '0';
        }

        private bool deserializeBool(char c)
        {
            // Any character other than '1', not just '0', reads as false.
            return c == '1' ? true : false;
        }

        private int deserializeInt(string number)
        {
            return Int32.Parse(number);
        }

        /// <summary>
        /// Returns the raw stored text, or an empty string when the file does not exist or any
        /// storage or read error occurs. LoadFromIsolatedStorage treats empty as a request for
        /// defaults.
        /// </summary>
        private static string loadUserSettingsFromIsolatedStorage()
        {
            try
            {
                using (IsolatedStorageFile fileSet = IsolatedStorageFile.GetUserStoreForApplication())
                {
                    if (!fileSet.FileExists(NonLocalizedStrings.UserSettingsFileName))
                        return string.Empty;

                    using (IsolatedStorageFileStream stream = fileSet.OpenFile(NonLocalizedStrings.UserSettingsFileName, FileMode.Open, FileAccess.Read))
                    using (StreamReader reader = new StreamReader(stream))
                        return reader.ReadToEnd();
                }
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// FileMode.Create replaces any previous content. The method returns false instead of
        /// throwing on any failure.
        /// </summary>
        private static bool saveUserSettingsToIsolatedStorage(string settings)
        {
            try
            {
                using (IsolatedStorageFile fileSet = IsolatedStorageFile.GetUserStoreForApplication())
                using (IsolatedStorageFileStream stream = fileSet.OpenFile(NonLocalizedStrings.UserSettingsFileName, FileMode.Create, FileAccess.Write))
                using (StreamWriter writer = new StreamWriter(stream))
                {
                    writer.Write(settings);
                    return true;
                }
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Has three outcomes: no stored text gives defaults, well-formed text gives the parsed
        /// settings, and text whose parsing throws also gives defaults.
        /// </summary>
        public static UserSettings LoadFromIsolatedStorage()
        {
            string settings = loadUserSettingsFromIsolatedStorage();

            if (string.IsNullOrEmpty(settings))
                return new UserSettings();

            try { return UserSettings.Deserialize(settings); }
            catch (Exception)
            {
                return new UserSettings();
            }
        }

        public void SaveToIsolatedStorage()
        {
            // Storage errors are caught inside saveUserSettingsToIsolatedStorage, so a failed
            // write leaves the in-memory value changed and no error reaches the setter's caller.
            saveUserSettingsToIsolatedStorage(this.Serialize());
        }
    }
}
