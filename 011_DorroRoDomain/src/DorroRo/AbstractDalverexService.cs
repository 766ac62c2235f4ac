namespace DorroRo
{
    /// <summary>
    /// Base of the services: ProductLine.GetService creates one and hands it the product handle
    /// (vapi) through GetInstance.
    /// </summary>
    public abstract class AbstractDalverexService<T> where T : AbstractDalverexService<T>
    {
        internal abstract T GetInstance(int vapi);
    }
}
