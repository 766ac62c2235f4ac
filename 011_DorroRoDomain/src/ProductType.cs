namespace DorroRo.Domain
{
    /// <summary>
    /// Engine code; values the callers do not name pass through unchanged.
    /// </summary>
    public enum ProductType
    {
        Pharmacy = 0,
        Hospital = 1,
        Homeopathy = 2,
        NatureProduct = 3,
        Varia = 4,
        MacFrance = 5,
        Biologic = 6,
        Cosmetic = 7,
        Dmi = 8,
        Placebo = 9,
        SubstanceInPreparation = 10
    }
}
