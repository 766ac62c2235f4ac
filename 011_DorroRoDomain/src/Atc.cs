/*
 * Wraps a native Atc record behind an integer handle, and every property calls a native getter
 * with it on each read. Dispose releases the handle and zeroes it. The finalizer skips release
 * once the handle is zero.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Internal;

namespace DorroRo.Domain
{
    public class Atc : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Atc_getCode(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Atc_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Atc_getName(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Atc_getParentId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Atc_release(int list);

        internal Atc(int pointer)
            : base(pointer) { }

        ~Atc()
        {
            if (_pointer != 0)
            {
                Atc_release(_pointer);
            }
        }

        public void Dispose()
        {
            Atc_release(_pointer);
            _pointer = 0;
        }

        public String Code
        {
            get
            {
                // The native ANSI string is copied into a managed string, and a zero pointer reads
                // as null.
                return Marshal.PtrToStringAnsi(Atc_getCode(_pointer));
            }
        }

        public int Id
        {
            get
            {
                return Atc_getId(_pointer);
            }
        }

        public String Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(Atc_getName(_pointer));
            }
        }

        public int ParentId
        {
            get
            {
                // The native parent id is returned as-is, and no value is mapped to "no parent"
                // here.
                return Atc_getParentId(_pointer);
            }
        }

    }
}
