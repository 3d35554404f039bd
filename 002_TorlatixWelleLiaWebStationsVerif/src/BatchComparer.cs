/*
 * Orders BatchProperties items for a sorted batch list. The constructor fixes the property and the
 * direction, and Compare gets the result for that property from compareOneProperty. When that
 * result is a tie, Compare falls back to comparing Id.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class BatchComparer : IComparer<BatchProperties>
  {
    private String _sortExpression = null;
    private Boolean _isAscending = true;

    public BatchComparer(String sortExpression, Boolean isAscending)
    {
      _sortExpression = sortExpression;
      _isAscending = isAscending;
    }

    #region IComparer<BatchProperties> Members

    public int Compare(BatchProperties batch1, BatchProperties batch2)
    {
      int result = compareOneProperty(batch1, batch2);

      // Ties are broken on Id in the same direction. For example, sorting descending by Priority
      // with equal priorities and Ids 3 and 7, the Id comparison is negative, times -1 it becomes
      // positive, so Id 7 sorts first.
      if (result == 0)
        return (_isAscending ? 1 : -1) * batch1.Id.CompareTo(batch2.Id);
      else
        return result;
    }

    private int compareOneProperty(BatchProperties batch1, BatchProperties batch2)
    {
      // Every branch multiplies by this, so a descending sort flips each result.
      int mult = _isAscending ? 1 : -1;

      if (Tools.AreNoCaseEqual(_sortExpression, "Id"))
        return mult * batch1.Id.CompareTo(batch2.Id);

      if (Tools.AreNoCaseEqual(_sortExpression, "Name"))
        return mult * batch1.Name.CompareTo(batch2.Name);

      if (Tools.AreNoCaseEqual(_sortExpression, "BatchType"))
        return mult * batch1.BatchTypeName.CompareTo(batch2.BatchTypeName);

      if (Tools.AreNoCaseEqual(_sortExpression, "CreationTime"))
        return mult * batch1.CreationTime.CompareTo(batch2.CreationTime);

      if (Tools.AreNoCaseEqual(_sortExpression, "Priority"))
        return mult * batch1.Priority.CompareTo(batch2.Priority);

      if (Tools.AreNoCaseEqual(_sortExpression, "StageName"))
        return mult * batch1.StageName.CompareTo(batch2.StageName);

      if (Tools.AreNoCaseEqual(_sortExpression, "DocumentCount"))
        return mult * batch1.DocumentCount.CompareTo(batch2.DocumentCount);

      if (Tools.AreNoCaseEqual(_sortExpression, "PageCount"))
        return mult * batch1.PageCount.CompareTo(batch2.PageCount);

      // DocPage sorts by document count and, when those are equal, by page count, both in the
      // chosen direction.
      if (Tools.AreNoCaseEqual(_sortExpression, "DocPage"))
      {
        int compareResult = mult * batch1.DocumentCount.CompareTo(batch2.DocumentCount);

        if (compareResult == 0)
          compareResult = mult * batch1.PageCount.CompareTo(batch2.PageCount);

        return compareResult;
      }

      if (Tools.AreNoCaseEqual(_sortExpression, "HasAttachments"))
        return mult * batch1.HasAttachments.CompareTo(batch2.HasAttachments);

      // An unmatched sort expression reaches ArgumentAssert. If that returns, 0 leaves the
      // decision to the Id tie-break in Compare.
      Tools.ArgumentAssert(false);

      return 0;
    }

    #endregion IComparer<BatchProperties> Members
  }
}
