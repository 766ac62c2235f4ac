/*
 * Wraps a native contra-indication handle and reads its numeric id and its name through
 * dorroro.dll each time a property is read. The name is copied from a native ANSI string. Dispose
 * releases the handle and clears it, which the finalizer's zero check relies on to avoid a second
 * release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ContraIndication : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int ContraIndication_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr ContraIndication_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ContraIndication_release(int list);

        internal ContraIndication(int pointer) : base(pointer)
        {
        }

        ~ContraIndication()
        {
            if (_pointer != 0)
            {
                ContraIndication_release(_pointer);
            }
        }

        public void Dispose()
        {
            ContraIndication_release(_pointer);
            _pointer = 0;
        }


        public int Id
        {
            get { return ContraIndication_getId(_pointer); }
        }

        public string Name
        {
            get { return Marshal.PtrToStringAnsi(ContraIndication_getName(_pointer)); }
        }
    }
}
