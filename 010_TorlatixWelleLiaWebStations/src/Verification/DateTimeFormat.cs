/*
 * Describes one accepted date/time layout: an optional date part with a component order and
 * delimiter, an optional time part with a delimiter, and at least one of the two.
 * CreateFormatString picks the date pattern for the order, fills it with the date delimiter, adds
 * a single space when both parts exist, and then appends the time pattern filled with the time
 * delimiter.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    public class DateTimeFormat
    {
        private bool _hasDatePart;
        private DateComponentOrder _dateOrder;
        private string _dateDelimiter;

        private bool _hasTimePart;
        private string _timeDelimiter;

        public bool HasDatePart
        {
            get { return _hasDatePart; }
        }
        public DateComponentOrder DateOrder
        {
            get { return _dateOrder; }
        }
        public string DateDelimiter
        {
            get { return _dateDelimiter; }
        }
        public bool HasTimePart
        {
            get { return _hasTimePart; }
        }
        public string TimeDelimiter
        {
            get { return _timeDelimiter; }
        }

        public DateTimeFormat(bool hasDatePart, DateComponentOrder dateOrder, string dateDelimiter, bool hasTimePart, string timeDelimiter)
        {
            _hasDatePart = hasDatePart;
            _dateOrder = dateOrder;
            _dateDelimiter = dateDelimiter;
            _hasTimePart = hasTimePart;
            _timeDelimiter = timeDelimiter;

            // A layout with neither part is rejected, because it would produce an empty format
            // string.
            Assertions.ArgumentValid(_hasDatePart || _hasTimePart);
        }

        public string CreateFormatString()
        {
            string format = string.Empty;

            if (_hasDatePart)
            {
                string dateFormat;
                switch (_dateOrder)
                {
                    case DateComponentOrder.DayMonthYear:
                        dateFormat = NonLocalizedStrings.DayMonthYearFormat;
                        break;
                    case DateComponentOrder.MonthDayYear:
                        dateFormat = NonLocalizedStrings.MonthDayYearFormat;
                        break;
                    case DateComponentOrder.YearDayMonth:
                        dateFormat = NonLocalizedStrings.YearDayMonthFormat;
                        break;
                    case DateComponentOrder.YearMonthDay:
                        dateFormat = NonLocalizedStrings.YearMonthDayFormat;
                        break;
                    // An unknown order fails the assertion and falls back to an empty string.
                    default:
                        Assertions.ArgumentValid(false);
                        return string.Empty;
                }

                // The same delimiter is passed as both format arguments, so it appears in both
                // slots of the date pattern.
                format = string.Format(dateFormat, _dateDelimiter, _dateDelimiter);

                if (_hasTimePart)
                    format += " ";
            }

            if (_hasTimePart)
                format += string.Format(NonLocalizedStrings.TimeFormat, _timeDelimiter, _timeDelimiter);

            return format;
        }
    }
}
