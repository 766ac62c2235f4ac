/*
 * Wraps a native reco domain, with an id, a name, a RecoDomainType and the list of recos it holds,
 * together with a native list of such domains. Name is copied from native ANSI memory on each
 * read. Recos wraps the native list handle in a new RecoList every time it is read. The handle is
 * released by Dispose, which then zeroes it, or by the finalizer while it stays non-zero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class RecoDomain : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int RecoDomain_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr RecoDomain_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int RecoDomain_getRecos(int instance);

        [DllImport("dorroro.dll")]
        internal static extern RecoDomainType RecoDomain_getType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void RecoDomain_release(int list);

        internal RecoDomain(int pointer) : base(pointer)
        {
        }

        ~RecoDomain()
        {
            // The zero check keeps the finalizer from releasing a handle that Dispose already
            // freed.
            if (_pointer != 0)
            {
                RecoDomain_release(_pointer);
            }
        }

        public void Dispose()
        {
            RecoDomain_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return RecoDomain_getId(_pointer);
            }
        }
        public string Name
        {
            get
            {
                // The result is null when the native pointer is zero.
                return Marshal.PtrToStringAnsi(RecoDomain_getName(_pointer));
            }
        }
        public RecoList Recos
        {
            get
            {
                // No zero check is made, so a new RecoList is returned on every read even when the
                // native handle is 0.
                return new RecoList(RecoDomain_getRecos(_pointer));
            }
        }
        public RecoDomainType Type
        {
            get
            {
                // The enum value is taken directly from the native return.
                return RecoDomain_getType(_pointer);
            }
        }
    }

    public class RecoDomainList : AbstractDalverexList<RecoDomain>
    {
        [DllImport("dorroro.dll")]
        internal static extern int RecoDomainList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int RecoDomainList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void RecoDomainList_release(int list);

        /// <summary>
        /// Passes the native item, count and release functions to the generic list base.
        /// </summary>
        internal RecoDomainList(int pointer) : base(pointer, RecoDomainList_getItem, RecoDomainList_getCount, RecoDomainList_release)
        {
        }

        /// <summary>
        /// Turns a raw item handle into a RecoDomain wrapper.
        /// </summary>
        internal override RecoDomain GetInstance(int value)
        {
            return new RecoDomain(value);
        }
    }
}
