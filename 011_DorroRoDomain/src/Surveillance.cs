/*
 * Wraps a native Surveillance handle and reads its name as ANSI text on each access. The handle is
 * released from Dispose, or from the finalizer while it is nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Surveillance : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Surveillance_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Surveillance_release(int instance);

        internal Surveillance(int pointer) : base(pointer)
        {
        }

        ~Surveillance()
        {
            if (_pointer != 0)
            {
                Surveillance_release(_pointer);
            }
        }

        public void Dispose()
        {
            Surveillance_release(_pointer);
            // Zeroing the handle stops the finalizer from releasing it again.
            _pointer = 0;
        }

        public string Name
        {
            get
            {
                // A zero native pointer yields null rather than an empty string.
                return Marshal.PtrToStringAnsi(Surveillance_getName(_pointer));
            }
        }
    }
}
