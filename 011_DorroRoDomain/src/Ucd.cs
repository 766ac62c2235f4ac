/*
 * Wraps a native Ucd handle and exposes its id, code and name, each read freshly from the native
 * library, with code and name copied from ANSI text. The handle is freed from Dispose, or from the
 * finalizer while it is nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Ucd : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int Ucd_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Ucd_getCode(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Ucd_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Ucd_release(int instance);

        internal Ucd(int pointer) : base(pointer)
        {
        }

        ~Ucd()
        {
            if (_pointer != 0)
            {
                Ucd_release(_pointer);
            }
        }

        public void Dispose()
        {
            Ucd_release(_pointer);
            // Zeroing the handle stops the finalizer from releasing it again.
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                // Not cached: every read makes a native call.
                return Ucd_getId(_pointer);
            }
        }

        public string Code
        {
            get
            {
                // A zero native pointer gives null, and Name behaves the same way.
                return Marshal.PtrToStringAnsi(Ucd_getCode(_pointer));
            }
        }

        public string Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(Ucd_getName(_pointer));
            }
        }
    }
}
