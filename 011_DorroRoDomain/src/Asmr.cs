/*
 * Wraps one native Asmr record held by dorroro.dll behind an integer handle, and each property
 * calls a native getter with that handle on every read, so nothing is cached. Dispose releases the
 * handle and sets it to zero. The finalizer releases only a non-zero handle, so after Dispose it
 * does nothing.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Internal;

namespace DorroRo.Domain
{
    public class Asmr : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Asmr_getComment(int instance);
        [DllImport("dorroro.dll")]
        internal static extern long Asmr_getDate(int instance);
        [DllImport("dorroro.dll")]
        internal static extern AsmrDegree Asmr_getDegree(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Asmr_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Asmr_getUrl(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Asmr_release(int list);

        internal Asmr(int pointer)
            : base(pointer) { }

        ~Asmr()
        {
            if (_pointer != 0)
            {
                Asmr_release(_pointer);
            }
        }

        public void Dispose()
        {
            Asmr_release(_pointer);
            _pointer = 0;
        }

        public String Comment
        {
            get
            {
                // PtrToStringAnsi copies the native ANSI text into a new managed string on each
                // read, and gives null when the getter returns a zero pointer.
                return Marshal.PtrToStringAnsi(Asmr_getComment(_pointer));
            }
        }

        public DateTime Date
        {
            get
            {
                long date = Asmr_getDate(_pointer);
                // The native value counts seconds from the Unix epoch in UTC, so 86400 gives one
                // day past the epoch. Zero means no date and becomes default(DateTime), not the
                // epoch itself.
                return date != 0 ? new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(date) : default(DateTime);
            }
        }

        public AsmrDegree Degree
        {
            get
            {
                return Asmr_getDegree(_pointer);
            }
        }

        public int Id
        {
            get
            {
                return Asmr_getId(_pointer);
            }
        }

        public String Url
        {
            get
            {
                return Marshal.PtrToStringAnsi(Asmr_getUrl(_pointer));
            }
        }

    }
}
