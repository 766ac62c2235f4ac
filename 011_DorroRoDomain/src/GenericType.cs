namespace DorroRo.Domain
{
    /// <summary>
    /// Engine code; values the callers do not name pass through unchanged.
    /// </summary>
    public enum GenericType
    {
        Reference = 0,
        Generic = 1,
        Substitutable = 2,
        Other = 3
    }
}
