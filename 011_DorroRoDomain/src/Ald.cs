/*
 * Wraps a native Ald handle and reads its Code from the native side. The handle is released either
 * by Dispose, which then zeroes it, or by the finalizer, which skips a zero handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Ald : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Ald_getCode(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Ald_release(int instance);

        internal Ald(int pointer) : base(pointer)
        {
        }

        ~Ald()
        {
            if (_pointer != 0)
            {
                Ald_release(_pointer);
            }
        }

        public void Dispose()
        {
            Ald_release(_pointer);
            _pointer = 0;
        }

        public string Code
        {
            get
            {
                // Copies the ANSI text anew on each read, and a null native pointer yields null.
                return Marshal.PtrToStringAnsi(Ald_getCode(_pointer));
            }
        }
    }
}
