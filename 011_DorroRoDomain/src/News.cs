/*
 * Reads a news item's title and last update time from dorroro.dll through an int handle, turning
 * the native timestamp into a UTC DateTime. Dispose or the finalizer releases the handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class News : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr News_getTitle(int instance);

        [DllImport("dorroro.dll")]
        internal static extern long News_getUpdatedDate(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void News_release(int instance);

        internal News(int pointer) : base(pointer)
        {
        }

        ~News()
        {
            if (_pointer != 0)
            {
                News_release(_pointer);
            }
        }

        public void Dispose()
        {
            News_release(_pointer);
            _pointer = 0;
        }

        public string Title
        {
            get
            {
                return Marshal.PtrToStringAnsi(News_getTitle(_pointer));
            }
        }

        public DateTime UpdatedDate
        {
            get
            {
                long value = News_getUpdatedDate(_pointer);
                // The native value counts seconds from the Unix epoch in UTC; for example, 86400
                // gives a time one day after the epoch. Zero is read as no date and returns
                // default(DateTime), whose Kind is Unspecified rather than Utc. A value outside
                // DateTime's range makes the addition throw ArgumentOutOfRangeException.
                if (value != 0)
                {
                    return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(value);
                }
                return default(DateTime);
            }
        }
    }
}
