/*
 * Wraps a native company object by its handle and reads the company's name from the native side.
 * The handle is released by Dispose or, if still nonzero, by the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Company : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Company_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Company_release(int instance);

        internal Company(int pointer) : base(pointer)
        {
        }

        ~Company()
        {
            if (_pointer != 0)
            {
                Company_release(_pointer);
            }
        }

        public void Dispose()
        {
            Company_release(_pointer);
            _pointer = 0;
        }

        public string Name
        {
            get
            {
                // PtrToStringAnsi copies the native text into a new managed string on each read
                // and returns null when the native pointer is zero.
                return Marshal.PtrToStringAnsi(Company_getName(_pointer));
            }
        }
    }
}
