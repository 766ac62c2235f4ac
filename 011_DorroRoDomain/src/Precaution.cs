/*
 * Wraps a native precaution handle and reads its name and comment as strings. The handle is
 * released by Dispose, or by the finalizer if Dispose never ran.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Precaution : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Precaution_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Precaution_getComment(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Precaution_release(int instance);

        internal Precaution(int pointer) : base(pointer)
        {
        }

        ~Precaution()
        {
            if (_pointer != 0)
            {
                Precaution_release(_pointer);
            }
        }

        public void Dispose()
        {
            // Zeroing _pointer after the release stops the finalizer from releasing the handle
            // again.
            Precaution_release(_pointer);
            _pointer = 0;
        }

        public string Name
        {
            get
            {
                // The native ANSI string is copied into a new managed string on each read. A zero
                // pointer yields null.
                return Marshal.PtrToStringAnsi(Precaution_getName(_pointer));
            }
        }

        public string Comment
        {
            get
            {
                // The comment is copied the same way as the name, so it can be null when native
                // code returns a zero pointer.
                return Marshal.PtrToStringAnsi(Precaution_getComment(_pointer));
            }
        }
    }
}
