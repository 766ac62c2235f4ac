namespace DorroRo.Domain
{
    /// <summary>
    /// Engine code; values the callers do not name pass through unchanged.
    /// </summary>
    public enum Breastfeeding
    {
        None = 0,
        Partial = 1,
        Total = 2,
        I = 3,
        II = 4
    }
}
