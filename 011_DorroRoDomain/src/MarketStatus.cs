namespace DorroRo.Domain
{
    /// <summary>
    /// Engine code. Both sets of names are in use by callers (product searches send the first six,
    /// pack searches the other six), so each name has its own value.
    /// </summary>
    public enum MarketStatus
    {
        AvailableInFrance = 0,
        NoLongerAvailableInFrance = 1,
        PreMarketing = 2,
        Withdrawn = 3,
        RequestedForNonAssessment = 4,
        AvailableInEurope = 5,
        Available = 6,
        RemovedByMarketingAuthorization = 7,
        RemovedByPharmacovigilance = 8,
        NewlyMarketed = 9,
        Deleted = 10,
        DeletedByPharmacovigilance = 11
    }
}
