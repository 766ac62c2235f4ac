namespace DorroRo.Domain
{
    /// <summary>
    /// Engine code; values the callers do not name pass through unchanged.
    /// </summary>
    public enum HepaticInsufficiency
    {
        None = 0,
        Moderate = 1,
        Severe = 2,
        Undefined = 3,
        Unknown = 4
    }
}
