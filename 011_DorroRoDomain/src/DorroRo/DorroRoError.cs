namespace DorroRo
{
    /// <summary>
    /// Error code set by ProductLine.GetProduct; 0 means the product line is open.
    /// </summary>
    public enum DorroRoError
    {
        SUBSCRIPTION_EXPIRED = 1,
        DATA_OBSOLETE = 2,
        DATABASE_NOT_FOUND = 3
    }
}
