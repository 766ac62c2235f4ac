/*
 * Wraps a native Cim10 record behind an integer handle. Every property calls a native getter with
 * that handle on each read: strings are copied as ANSI text, integers are returned unchanged, and
 * the source date is turned from epoch seconds into a UTC DateTime. Dispose releases the handle
 * and sets it to zero, and the finalizer releases only a non-zero handle, so the two never both
 * release it.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Internal;

namespace DorroRo.Domain
{
    public class Cim10 : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Cim10_getCode(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Cim10_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Cim10_getName(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Cim10_getParentId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Cim10_getRank(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Cim10_getSource(int instance);
        [DllImport("dorroro.dll")]
        internal static extern long Cim10_getSourceDate(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Cim10_getTypeId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Cim10_getTypeLabel(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Cim10_release(int list);

        internal Cim10(int pointer)
            : base(pointer) { }

        ~Cim10()
        {
            if (_pointer != 0)
            {
                Cim10_release(_pointer);
            }
        }

        public void Dispose()
        {
            Cim10_release(_pointer);
            _pointer = 0;
        }

        public String Code
        {
            get
            {
                // PtrToStringAnsi copies the native text into a new managed string on every
                // access, and returns null when the native getter hands back a zero pointer.
                return Marshal.PtrToStringAnsi(Cim10_getCode(_pointer));
            }
        }

        public int Id
        {
            get
            {
                return Cim10_getId(_pointer);
            }
        }

        public String Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(Cim10_getName(_pointer));
            }
        }

        public int ParentId
        {
            get
            {
                // The parent id comes back raw, and no special value is turned into null or "no
                // parent" here.
                return Cim10_getParentId(_pointer);
            }
        }

        public int Rank
        {
            get
            {
                // Rank is passed through from the native side without range checks.
                return Cim10_getRank(_pointer);
            }
        }

        public String Source
        {
            get
            {
                return Marshal.PtrToStringAnsi(Cim10_getSource(_pointer));
            }
        }

        public DateTime SourceDate
        {
            get
            {
                long sourceDate = Cim10_getSourceDate(_pointer);
                // The native value counts seconds from the Unix epoch in UTC, so 3600 gives one
                // hour past the epoch. Zero means no source date and becomes default(DateTime),
                // not the epoch.
                return sourceDate != 0 ? new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(sourceDate) : default(DateTime);
            }
        }

        public int TypeId
        {
            get
            {
                // TypeId and TypeLabel come from separate native calls, so each property is
                // fetched on its own at every read.
                return Cim10_getTypeId(_pointer);
            }
        }

        public String TypeLabel
        {
            get
            {
                return Marshal.PtrToStringAnsi(Cim10_getTypeLabel(_pointer));
            }
        }

    }
}
