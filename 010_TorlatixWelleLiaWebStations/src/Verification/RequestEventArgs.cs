/*
 * Two result payloads for completed requests. Each passes the error to RequestCompletedEventArgs
 * and exposes what was loaded as read-only values: either an XML document, or a page image
 * together with the template id, section id and page index it was loaded for.
 */
using System;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Класс, содержащий event data для события RequestCompleted.
    /// </summary>
    public class XmlFileLoadedEventArgs : RequestCompletedEventArgs
    {
        private XDocument _fileXml;

        /// <summary>
        /// Конструктор XmlFileLoadedEventArgs.
        /// </summary>
        /// <param name="fileXml">XML-документ для загрузки</param>
        /// <param name="error">Информация об ошибке</param>
        public XmlFileLoadedEventArgs(XDocument fileXml, Exception error)
            : base(error)
        {
            _fileXml = fileXml;
        }

        /// <summary>
        /// Xml с информацией документов.
        /// </summary>
        public XDocument FileXml
        {
            get { return _fileXml; }
        }
    }

    /// <summary>
    /// The three ids are stored exactly as given to the constructor, so a handler can tell which
    /// template, section and page the image belongs to.
    /// </summary>
    public class PageImageLoadedEventArgs : RequestCompletedEventArgs
    {
        private PageImage _pageImage;
        private int _templateId;
        private int _sectionId;
        private int _pageIndex;

        /// <summary>
        /// The error goes to the base class; the image and ids are kept whether or not an error is
        /// set.
        /// </summary>
        public PageImageLoadedEventArgs(PageImage pageImage, Exception error, int templateId, int sectionId, int pageIndex) 
            : base(error)
        {
            _pageImage = pageImage;
            _templateId = templateId;
            _sectionId = sectionId;
            _pageIndex = pageIndex;
        }

        public PageImage PageImage
        {
            get { return _pageImage; }
        }

        public int TemplateId
        {
            get { return _templateId; }
        }

        public int SectionId
        {
            get { return _sectionId; }
        }

        public int PageIndex
        {
            get { return _pageIndex; }
        }
    }
}
