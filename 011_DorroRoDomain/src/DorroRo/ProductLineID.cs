namespace DorroRo
{
    /// <summary>
    /// Product line opened by ProductLine.GetProduct.
    /// </summary>
    public enum ProductLineID
    {
        Expert = 0
    }
}
