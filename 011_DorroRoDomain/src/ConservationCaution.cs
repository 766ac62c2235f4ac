/*
 * Wraps a native conservation caution handle and exposes its numeric id and precaution text, both
 * read through dorroro.dll on each access. The text is copied from a native ANSI string. Dispose
 * releases the handle and zeroes it, so the finalizer does not release it again.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ConservationCaution : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int ConservationCaution_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr ConservationCaution_getPrecaution(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ConservationCaution_release(int list);

        internal ConservationCaution(int pointer) : base(pointer)
        {
        }

        ~ConservationCaution()
        {
            if (_pointer != 0)
            {
                ConservationCaution_release(_pointer);
            }
        }

        public void Dispose()
        {
            ConservationCaution_release(_pointer);
            _pointer = 0;
        }


        public int Id
        {
            get { return ConservationCaution_getId(_pointer); }
        }

        public string Precaution
        {
            // Returns null when the native call gives a null pointer.
            get { return Marshal.PtrToStringAnsi(ConservationCaution_getPrecaution(_pointer)); }
        }
    }
}
