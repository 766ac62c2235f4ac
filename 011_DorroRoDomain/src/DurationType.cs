namespace DorroRo.Domain
{
    /// <summary>
    /// Engine code; values the callers do not name pass through unchanged.
    /// </summary>
    public enum DurationType
    {
        Days = 0,
        Day = 1,
        AbsoluteDay = 2
    }
}
