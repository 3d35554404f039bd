using System;

namespace Torlatix.WelleLia.WebStations.Verification {
    /// <summary>
    /// Аргументы события  загрузки миниатюры страницы
    /// </summary>    
    public class PageThumbnailLoadedEventArgs : RequestCompletedEventArgs {
        private PageImage _pageThumbnail;
        /// <summary>
        /// Создать экземпляр аргумента события  загрузки миниатюры страницы
        /// </summary>
        /// <param name="pageThumbnail">Миниатюра страницы</param>
        /// <param name="error">Ошибка</param>
        public PageThumbnailLoadedEventArgs(PageImage pageThumbnail, Exception error)
            : base(error) {
            // The thumbnail is stored as passed, with no check against the error, so it may be
            // null when a failure is reported.
            _pageThumbnail = pageThumbnail;
        }
        /// <summary>
        /// Миниатюра страницы
        /// </summary>
        public PageImage PageThumbnail { get { return _pageThumbnail; } }
    }
}
