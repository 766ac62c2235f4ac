/*
 * Wraps a native Smr handle and converts every native getter result on each read. Comment and url
 * are copied from ANSI text, the date comes from a count of seconds, and the degree is taken as
 * SmrDegree. The handle is freed from Dispose, or from the finalizer while it is nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Smr : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Smr_getComment(int instance);

        [DllImport("dorroro.dll")]
        internal static extern long Smr_getDate(int instance);

        [DllImport("dorroro.dll")]
        internal static extern SmrDegree Smr_getDegree(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Smr_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Smr_getUrl(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Smr_release(int instance);

        internal Smr(int pointer) : base(pointer)
        {
        }

        ~Smr()
        {
            if (_pointer != 0)
            {
                Smr_release(_pointer);
            }
        }

        public void Dispose()
        {
            Smr_release(_pointer);
            // Zeroing the handle stops the finalizer from releasing it again.
            _pointer = 0;
        }

        public string Comment
        {
            get
            {
                // A zero native pointer gives null, and Url behaves the same way.
                return Marshal.PtrToStringAnsi(Smr_getComment(_pointer));
            }
        }

        public DateTime Date
        {
            get
            {
                // The native value counts seconds from the epoch below; for example, 86400 gives
                // one day after it with Kind Utc, and a negative count gives an earlier time.
                long value = Smr_getDate(_pointer);
                // Zero means no date and returns default(DateTime), whose Kind is Unspecified, so
                // it is not confused with the epoch itself.
                if (value != 0)
                {
                    return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(value);
                }
                return default(DateTime);
            }
        }

        public SmrDegree Degree
        {
            get
            {
                // The native result is returned as SmrDegree unchecked, so a value with no named
                // member passes through as is.
                return Smr_getDegree(_pointer);
            }
        }

        public int Id
        {
            get
            {
                return Smr_getId(_pointer);
            }
        }

        public string Url
        {
            get
            {
                return Marshal.PtrToStringAnsi(Smr_getUrl(_pointer));
            }
        }
    }
}
