/*
 * Wraps a native indication group, reading its id and name from dorroro.dll on each access through
 * the handle stored at construction. Dispose returns the handle through the release export and
 * sets it to zero; the finalizer does the same only while the handle is still nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class IndicationGroup : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int IndicationGroup_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr IndicationGroup_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void IndicationGroup_release(int instance);

        internal IndicationGroup(int pointer) : base(pointer)
        {
        }

        ~IndicationGroup()
        {
            if (_pointer != 0)
            {
                IndicationGroup_release(_pointer);
            }
        }

        public void Dispose()
        {
            IndicationGroup_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return IndicationGroup_getId(_pointer);
            }
        }

        public string Name
        {
            get
            {
                // A zero pointer from the library gives a null Name.
                return Marshal.PtrToStringAnsi(IndicationGroup_getName(_pointer));
            }
        }
    }
}
