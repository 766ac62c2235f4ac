namespace DorroRo
{
    /// <summary>
    /// Base of every domain object: the int handle of the native object it reads through.
    /// Each subclass releases its own handle (finalizer and Dispose).
    /// </summary>
    public abstract class DalverexBean
    {
        internal int _pointer;

        internal DalverexBean(int pointer)
        {
            _pointer = pointer;
        }
    }
}
