/*
 * Holds the per-page data for a document page. Id, version, resolution, colour flag, key field
 * value and the initial section and instance are fixed when the object is built. Section,
 * UnmatchedText and Comment can be changed afterwards.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class PageInformation
    {
        private int _id;
        private int _version;
        private int _resolution;
        private bool _hasColorImage;
        private string _keyFieldValue;
        /// <summary>
        /// Not set by the constructor, so it is null until a section is assigned through the
        /// setter.
        /// </summary>
        private DocumentSection _section;
        private PageText _unmatchedText;
        /// <summary>
        /// These three initial values are read-only, so they keep the page's starting section and
        /// instance even when Section is later changed.
        /// </summary>
        private int _initialSectionId;
        private string _initialSectionName;
        private int _initialInstanceId;
        private string _comment;

        /// <summary>
        /// Only keyFieldValue, which must not be null, and resolution, which must be greater than
        /// zero, are checked. The initial section name and comment may be null.
        /// </summary>
        public PageInformation(int id, int version, int resolution, bool hasColorImage, string keyFieldValue,int initialSectionId,string initialSectionName, int initialInstanceId,string comment)
        {
            _id = id;
            _version = version;
            _hasColorImage = hasColorImage;
            Assertions.ArgumentNotNull(keyFieldValue != null);
            _keyFieldValue = keyFieldValue;
            Assertions.ArgumentValid(resolution > 0);
            _resolution = resolution;
            _initialSectionId = initialSectionId;
            _initialSectionName = initialSectionName;
            _initialInstanceId = initialInstanceId;
            _comment = comment;
        }

        public int Id
        {
            get { return _id; }
        }

        public int Version
        {
            get { return _version; }
        }

        public int Resolution
        {
            get { return _resolution; }
        }

        public bool HasColorImage
        {
            get { return _hasColorImage; }
        }

        public string KeyFieldValue
        {
            get { return _keyFieldValue; }
        }

        public DocumentSection Section
        {
            get { return _section; }
            set { _section = value; }
        }

        public PageText UnmatchedText
        {
            get { return _unmatchedText; }
            set { _unmatchedText = value; }
        }

        public int InitialSectionId
        {
            get { return _initialSectionId; }
        }

        public string InitialSectionName
        {
            get { return _initialSectionName; }
        }

        public int InitialInstanceId
        {
            get { return _initialInstanceId; }
        }

        public string Comment
        {
            get { return _comment; }
            set { _comment = value; }
        }
    }
}
