/*
 * Reads an Lppr record's id, code and name from dorroro.dll through an int handle. The two text
 * values are copied into managed strings on each access. Dispose releases the handle and sets it
 * to zero, and the finalizer releases it only while it is still nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Lppr : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int Lppr_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Lppr_getCode(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Lppr_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Lppr_release(int instance);

        internal Lppr(int pointer) : base(pointer)
        {
        }

        ~Lppr()
        {
            if (_pointer != 0)
            {
                Lppr_release(_pointer);
            }
        }

        public void Dispose()
        {
            Lppr_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return Lppr_getId(_pointer);
            }
        }

        public string Code
        {
            get
            {
                // A zero pointer from the library gives a null Code.
                return Marshal.PtrToStringAnsi(Lppr_getCode(_pointer));
            }
        }

        public string Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(Lppr_getName(_pointer));
            }
        }
    }
}
