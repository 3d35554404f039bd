public static class Constants
{
    /// <summary>
    /// Ids of the filter list that name no stored filter.
    /// </summary>
    public static class FilterId
    {
        public const int Null = -1;
        public const int New = FCConstants.NewFilterId;
        public const int Temporary = FCConstants.TemporaryFilterId;
        public const int Invalid = -3;
    }
}
