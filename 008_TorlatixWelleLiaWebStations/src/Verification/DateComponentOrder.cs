namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the order of the components of date value.
    /// </summary>
    public enum DateComponentOrder {
        /// <summary>
        /// Order type in which the components are ordered by day/month/year.
        /// </summary>
        DayMonthYear,
        /// <summary>
        /// Order type in which the components are ordered by month/day/year.
        /// </summary>
        MonthDayYear,
        /// <summary>
        /// Order type in which the components are ordered by year/month/day.
        /// </summary>
        YearMonthDay,
        /// <summary>
        /// Order type in which the components are ordered by year/day/month.
        /// </summary>
        YearDayMonth,
    }
}
