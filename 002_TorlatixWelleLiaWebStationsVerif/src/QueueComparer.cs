/*
 * Orders QueueProperties items by the one column named in a sort expression, in either direction.
 * The constructor fixes the column and the direction, and Compare applies them to every pair it is
 * given.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class QueueComparer : IComparer<QueueProperties>
    {
        string _sortExpression;
        bool _isAscending;

        public QueueComparer(string sortExpression, bool isAscending)
        {
            _sortExpression = sortExpression;
            _isAscending = isAscending;
        }

        #region IComparer<QueueProperties> Members

        public int Compare(QueueProperties queue1, QueueProperties queue2)
        {
            return compareOneProperty(queue1, queue2);
        }

        #endregion IComparer<QueueProperties> Members

        int compareOneProperty(QueueProperties queue1, QueueProperties queue2)
        {
            // Descending order flips the sign of the result: QueueName "A" against "B" gives -1
            // ascending and 1 descending.
            int multiplyer = _isAscending ? 1 : -1;

            // Column names are matched without regard to case. The FormedTaskCount2 branch
            // compares the same FormedTaskCount value as FormedTaskCount.
            if (Tools.AreNoCaseEqual(_sortExpression, "QueueName"))
                return multiplyer * queue1.QueueName.CompareTo(queue2.QueueName);

            if (Tools.AreNoCaseEqual(_sortExpression, "MaxPriority"))
                return multiplyer * ((int)queue1.MaxPriority).CompareTo((int)queue2.MaxPriority);

            if (Tools.AreNoCaseEqual(_sortExpression, "PersonalTaskCount"))
                return multiplyer * queue1.PersonalTaskCount.CompareTo(queue2.PersonalTaskCount);

            if (Tools.AreNoCaseEqual(_sortExpression, "FormedTaskCount"))
                return multiplyer * queue1.FormedTaskCount.CompareTo(queue2.FormedTaskCount);

            if (Tools.AreNoCaseEqual(_sortExpression, "FormedTaskCount2"))
                return multiplyer * queue1.FormedTaskCount.CompareTo(queue2.FormedTaskCount);

            // An unrecognized sort expression reaches Tools.ArgumentAssert(false); if that call
            // returns, the pair is treated as equal.
            Tools.ArgumentAssert(false);
            return 0;
        }
    }
}
