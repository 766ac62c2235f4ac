namespace DorroRo.Domain
{
    /// <summary>
    /// Engine code; values the callers do not name pass through unchanged.
    /// </summary>
    public enum ReimbursementScheduleFilter
    {
    }
}
