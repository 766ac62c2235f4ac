/*
 * Wraps a native Cisp handle and reads Id, Code and Name from the native side on every access,
 * with no caching. Dispose releases the handle and zeroes it, and the finalizer releases only a
 * nonzero handle, so the handle is not freed a second time on collection.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Cisp : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int Cisp_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Cisp_getCode(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Cisp_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Cisp_release(int instance);

        internal Cisp(int pointer) : base(pointer)
        {
        }

        ~Cisp()
        {
            if (_pointer != 0)
            {
                Cisp_release(_pointer);
            }
        }

        public void Dispose()
        {
            Cisp_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return Cisp_getId(_pointer);
            }
        }

        public string Code
        {
            get
            {
                // PtrToStringAnsi copies the native ANSI text into a new managed string and
                // returns null when the native call gives a null pointer. Name below works the
                // same way.
                return Marshal.PtrToStringAnsi(Cisp_getCode(_pointer));
            }
        }

        public string Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(Cisp_getName(_pointer));
            }
        }
    }
}
