/*
 * Event data for a completed page image load: it holds the PageImage, the error handed to the base
 * class, and the template, section and page index given to the constructor.
 */
using System;
using System.ServiceModel;
using System.Windows;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class PageImageLoadedEventArgs : RequestCompletedEventArgs
	{
		PageImage _pageImage;
		int _templateId;
		int _sectionId;
		int _pageIndex;

		/// <summary>
		/// These values are set only here and exposed through getters alone, so they cannot change
		/// after construction.
		/// </summary>
		public PageImageLoadedEventArgs(PageImage pageImage, Exception error, int templateId, int sectionId, int pageIndex) : base(error) 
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
