namespace DorroRo.Domain
{
    /// <summary>
    /// Engine code; values the callers do not name pass through unchanged.
    /// </summary>
    public enum PosologyFrequencyType
    {
        PerHour = 0,
        PerDay = 1,
        TwicePerDay = 2,
        PerWeek = 3,
        TwiceAMonth = 4,
        PerMonth = 5,
        PerYear = 6
    }
}
