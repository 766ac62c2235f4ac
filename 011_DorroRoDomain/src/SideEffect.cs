/*
 * Wraps a native SideEffect handle and reads its id and name from the native library on every
 * access. The handle is freed from Dispose, or from the finalizer while it is still nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class SideEffect : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int SideEffect_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr SideEffect_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void SideEffect_release(int instance);

        internal SideEffect(int pointer) : base(pointer)
        {
        }

        ~SideEffect()
        {
            if (_pointer != 0)
            {
                SideEffect_release(_pointer);
            }
        }

        public void Dispose()
        {
            SideEffect_release(_pointer);
            // Zeroing the handle stops the finalizer from releasing it again.
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                // Nothing is cached: each read makes a native call with the current handle.
                return SideEffect_getId(_pointer);
            }
        }

        public string Name
        {
            get
            {
                // Copies the native ANSI text into a new managed string, and a zero pointer yields
                // null.
                return Marshal.PtrToStringAnsi(SideEffect_getName(_pointer));
            }
        }
    }
}
