// Stand-in for the native processing host's IWelleLiaTools (the host program is not to be had).
// Only the members a user script reaches through FCTools in the example are backed: Rect,
// ShowMessage, LoadImage (System.Drawing) and the licence query, which always refuses. The rest
// throw NotSupportedException.
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using TORLATIX.WelleLia;

namespace ProcessingHostExample
{
    public class HostTools : IWelleLiaTools
    {
        private readonly TextWriter log;

        public HostTools(TextWriter log)
        {
            this.log = log;
        }

        public string Rect(int _left, int _top, int _right, int _bottom)
        {
            return string.Format(CultureInfo.InvariantCulture, "{0},{1},{2},{3}", _left, _top, _right, _bottom);
        }

        // No licence is held by this stand-in: every module is refused.
        public bool IsModuleAllowedByLicense(string _authorId, string _moduleName)
        {
            return false;
        }

        public IEditablePictureObject LoadImage(string _path, object pageNumber)
        {
            return new HostPicture(new Bitmap(_path));
        }

        public void ShowMessage(string _text, object _isError)
        {
            bool isError = _isError is bool && (bool)_isError;
            log.WriteLine(isError ? "ERROR: " + _text : _text);
        }

        public IExportImageSavingOptions NewImageSavingOptions() { throw new NotSupportedException(); }
        public IPageClassificationResult ClassifyPage(IPage _page, object _processingCallback, object _detectClassesWithoutLayout) { throw new NotSupportedException(); }
        public IEditablePictureObject PictureFromHBitmap(int _bitmap, object _resolution) { throw new NotSupportedException(); }
        public IUserSessionInfo CurrentUserSession { get { throw new NotSupportedException(); } }
        public IScriptDefinitionContext ScriptContext { get { throw new NotSupportedException(); } }
        public IProperties LocalizedStrings { get { throw new NotSupportedException(); } }
    }
}
