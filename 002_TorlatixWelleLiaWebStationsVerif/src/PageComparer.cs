/*
 * Orders PageProperties items by Id, FileName or AttachmentCount as the sort expression chooses.
 * The sign flips for descending order, and ties are broken on Id in the same direction.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class PageComparer : IComparer<PageProperties>
  {
    private String _sortExpression = null;
    private Boolean _isAscending = true;

    public PageComparer(String sortExpression, Boolean isAscending)
    {
      _sortExpression = sortExpression;
      _isAscending = isAscending;
    }

    #region IComparer<PageProperties> Members

    public int Compare(PageProperties page1, PageProperties page2)
    {
      int result = compareOneProperty(page1, page2);

      if (result == 0)
        return (_isAscending ? 1 : -1) * page1.Id.CompareTo(page2.Id);
      else
        return result;
    }

    private int compareOneProperty(PageProperties page1, PageProperties page2)
    {
      int mult = _isAscending ? 1 : -1;

      if (Tools.AreNoCaseEqual(_sortExpression, "Id"))
        return mult * page1.Id.CompareTo(page2.Id);

      if (Tools.AreNoCaseEqual(_sortExpression, "FileName"))
        return mult * page1.FileName.CompareTo(page2.FileName);

      if (Tools.AreNoCaseEqual(_sortExpression, "AttachmentCount"))
        return mult * page1.AttachmentCount.CompareTo(page2.AttachmentCount);

      // Any other expression reaches ArgumentAssert. If that returns, 0 makes Compare fall back to
      // the Id comparison.
      Tools.ArgumentAssert(false);

      return 0;
    }

    #endregion IComparer<PageProperties> Members
  }
}
