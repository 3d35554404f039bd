/*
 * Holds one search result row for display, with a title and a subtitle each paired with a flags
 * string, plus the underlying database cache row.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
  public class SearchResultItem
  {
    public string Title { get; set; }
    public string TitleFlags { get; set; }
    public string Subtitle { get; set; }
    public string SubtitleFlags { get; set; }
    public Torlatix.WelleLia.WebStations.Verification.DbCache.SearchResultRow Row { get; set; }
  }
}
