/*
 * Holds one page's id, version, resolution, key field value and initial section data as fixed
 * values. The section, unmatched text and comment can be changed after construction.
 */
using System;
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class PageInformation
	{
		private Int32 _id;
		private Int32 _version;
		private Int32 _resolution;
		private Boolean _hasColorImage;
		private String _keyFieldValue;
		/// <summary>
		/// Section and UnmatchedText are not set by the constructor and stay null until they are
		/// assigned.
		/// </summary>
		private DocumentSection _section;
		private PageText _unmatchedText;
		/// <summary>
		/// The Initial values are fixed at construction, so they keep the starting section and
		/// instance even after Section is reassigned.
		/// </summary>
		private Int32 _initialSectionId;
		private String _initialSectionName;
		private Int32 _initialInstanceId;
		private String _comment;
		public PageInformation(Int32 id, Int32 version, Int32 resolution, Boolean hasColorImage, String keyFieldValue, 
			Int32 initialSectionId, String initialSectionName, Int32 initialInstanceId, String comment)
		{
			_id = id;
			_version = version;
			_hasColorImage = hasColorImage;

			// The key field value must not be null and the resolution must be positive. Both are
			// checked before they are stored.
			Assertions.ArgumentNotNull(keyFieldValue != null);
			_keyFieldValue = keyFieldValue;

			Assertions.ArgumentValid(resolution > 0);
			_resolution = resolution;

			_initialSectionId = initialSectionId;
			_initialSectionName = initialSectionName;
			_initialInstanceId = initialInstanceId;
			_comment = comment;
		}

		public Int32 Id {
			get { return _id; }
		}

		public Int32 Version {
			get { return _version; }
		}

		public Int32 Resolution {
			get { return _resolution; }
		}

		public Boolean HasColorImage {
			get { return _hasColorImage; }
		}

		public String KeyFieldValue {
			get { return _keyFieldValue; }
		}

		public DocumentSection Section {
			get { return _section; }
			set { _section = value; }
		}

		public PageText UnmatchedText {
			get { return _unmatchedText; }
			set { _unmatchedText = value; }
		}

		public Int32 InitialSectionId {
			get { return _initialSectionId; }
		}

		public String InitialSectionName {
			get { return _initialSectionName; }
		}

		public Int32 InitialInstanceId {
			get { return _initialInstanceId; }
		}

		public String Comment {
			get { return _comment; }
			set { _comment = value; }
		}
	}
}
