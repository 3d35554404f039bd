/*
 * Caches batch type properties that are loaded asynchronously from the file service, and draws a
 * zoomed outline around a document field's region. LoadBatchType sends a request; its reply is
 * parsed and stored, and BatchTypeLoaded is raised so callers can then read the cache with
 * GetBatchType. FieldBoundary keeps its region and group flag from construction and rebuilds its
 * polygon whenever SetCoordinates is given a zoom.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class ProjectBatchTypes
    {
        /// <summary>
        /// Filled only by successful loads and keyed by the Id of the parsed properties; a failed
        /// load leaves the cache as it was.
        /// </summary>
        private Dictionary<int, BatchTypeProperties> _batchTypes = new Dictionary<int, BatchTypeProperties>();

		/// <summary>
		/// Returns null until a load for this id has succeeded, so callers should wait for
		/// BatchTypeLoaded first.
		/// </summary>
		public BatchTypeProperties GetBatchType(int batchTypeId)
        {
            Assertions.ArgumentValid(batchTypeId >= 0);
            BatchTypeProperties properties;
            if (_batchTypes.TryGetValue(batchTypeId, out properties))
			{
				return properties;
			}
			else
			{
				return null;
			}
        }

		public event EventHandler<RequestCompletedEventArgs> BatchTypeLoaded;

		/// <summary>
		/// Each request keeps its own id, so overlapping loads parse each reply with the id
		/// it was requested for.
		/// </summary>
		public void LoadBatchType(int batchTypeId)
        {
			Assertions.ArgumentValid(batchTypeId >= 0);
            FileServiceRequestArguments args = FileServiceRequestArguments.CreateForLoadBatchType(
				App.GeneralInformation.FileServiceUri,
				App.GeneralInformation.SessionId,
				App.GeneralInformation.ProjectId,
				batchTypeId);
			FileServiceRequest request = new FileServiceRequest(args);
            request.BatchTypeLoaded += (s, e) => batchTypeLoaded(batchTypeId, e);
            request.DoRequest();
        }

        private void batchTypeLoaded(int batchTypeId, XmlFileLoadedEventArgs e)
        {
            if (e.Error == null)
            {
                BatchTypeXmlParser parser = new BatchTypeXmlParser(e.FileXml, batchTypeId);
                BatchTypeProperties properties = parser.Parse();
                _batchTypes[properties.Id] = properties;
            }
			// Raised on success and on failure alike, passing the error through, so listeners are
			// told either way.
			if (BatchTypeLoaded != null)
			{
				BatchTypeLoaded(this, new RequestCompletedEventArgs(e.Error));
			}
        }
    }

	public partial class FieldBoundary : UserControl
	{
		private FieldRegion _region;
		private bool _isGroup;

		public FieldBoundary(FieldRegion region, DocumentField field)
		{
			InitializeComponent();
			_region = region;
			// Tables are groups too, but they are drawn like plain fields: only other groups pass
			// 2 instead of 1 to ZoomRectPoints.
			_isGroup = field is DocumentGroup && !(field is DocumentTable);
			Boundary.Stroke = App.GetXamlBrush(RegionBorder.GetRegionBorderBrush(field));
		}

		/// <summary>
		/// Call this again after each zoom change; the points are always recomputed from the stored
		/// region.
		/// </summary>
		public void SetCoordinates(double zoom)
		{
			IEnumerable<Point> points = FieldRegionHelper.ZoomRectPoints(_region, zoom, _isGroup ? 2 : 1);
			RegionBorder.SetPolygonPoints(Boundary, points, false);
		}
	}
}
