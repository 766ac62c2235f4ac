/*
 * Wraps a native BiosimilarGroup record behind an integer handle, and reads its comment, id and
 * name through native calls each time a property is read. Dispose releases the handle and zeroes
 * it, so the finalizer, which checks for zero, does not release it twice.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Internal;

namespace DorroRo.Domain
{
    public class BiosimilarGroup : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr BiosimilarGroup_getComment(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int BiosimilarGroup_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr BiosimilarGroup_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void BiosimilarGroup_release(int list);

        internal BiosimilarGroup(int pointer)
            : base(pointer) { }

        ~BiosimilarGroup()
        {
            if (_pointer != 0)
            {
                BiosimilarGroup_release(_pointer);
            }
        }

        public void Dispose()
        {
            BiosimilarGroup_release(_pointer);
            _pointer = 0;
        }

        public String Comment
        {
            get
            {
                // This string is copied from native ANSI text on each read, and a zero pointer
                // yields null.
                return Marshal.PtrToStringAnsi(BiosimilarGroup_getComment(_pointer));
            }
        }

        public int Id
        {
            get
            {
                return BiosimilarGroup_getId(_pointer);
            }
        }

        public String Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(BiosimilarGroup_getName(_pointer));
            }
        }

    }
}
