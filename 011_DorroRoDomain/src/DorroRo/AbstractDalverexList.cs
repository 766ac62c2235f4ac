using System.Collections;
using System.Collections.Generic;

namespace DorroRo
{
    internal delegate int GetItemDelegate(int list, int index);
    internal delegate int GetCountDelegate(int list);
    internal delegate void ReleaseDelegate(int list);

    /// <summary>
    /// Native list behind an int handle. Count and items are read from the native side on each
    /// access; GetInstance turns an item handle (or code) into its managed value.
    /// </summary>
    public abstract class AbstractDalverexList<T> : IEnumerable<T>
    {
        internal int _pointer;
        private readonly GetItemDelegate _getItem;
        private readonly GetCountDelegate _getCount;
        private readonly ReleaseDelegate _release;
        // Items held on the managed side, for a list made from beans already read (no handle).
        private readonly IList<T> _items;

        internal AbstractDalverexList(int pointer, GetItemDelegate getItem, GetCountDelegate getCount, ReleaseDelegate release)
        {
            _pointer = pointer;
            _getItem = getItem;
            _getCount = getCount;
            _release = release;
        }

        internal AbstractDalverexList(IList<T> items)
        {
            _items = items;
        }

        internal abstract T GetInstance(int value);

        ~AbstractDalverexList()
        {
            if (_pointer != 0)
            {
                _release(_pointer);
            }
        }

        public void Dispose()
        {
            if (_pointer != 0)
            {
                _release(_pointer);
            }
            _pointer = 0;
        }

        public int Count
        {
            get
            {
                if (_items != null)
                {
                    return _items.Count;
                }
                return _getCount(_pointer);
            }
        }

        public T this[int index]
        {
            get
            {
                if (_items != null)
                {
                    return _items[index];
                }
                return GetInstance(_getItem(_pointer, index));
            }
        }

        public IEnumerator<T> GetEnumerator()
        {
            int count = Count;
            for (int i = 0; i < count; i++)
            {
                yield return this[i];
            }
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
