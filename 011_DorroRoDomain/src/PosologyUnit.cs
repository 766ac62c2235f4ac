/*
 * Reads a dosage unit from a native handle. It exposes an id, several name forms, the parent
 * unit's id and names, a double coefficient and a grammatical gender. Each getter calls
 * dorroro.dll afresh with the stored handle. String getters copy an ANSI C string from native
 * memory into a managed string. The handle is freed by Dispose, or by the finalizer when Dispose
 * was not called.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PosologyUnit : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int PosologyUnit_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr PosologyUnit_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr PosologyUnit_getSingularName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr PosologyUnit_getPluralName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr PosologyUnit_getShortName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PosologyUnit_getParentId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr PosologyUnit_getParentName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr PosologyUnit_getParentPluralName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr PosologyUnit_getParentShortName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern double PosologyUnit_getCoefRef(int instance);

        [DllImport("dorroro.dll")]
        internal static extern GrammaticalGender PosologyUnit_getGramaticalGender(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PosologyUnit_release(int instance);

        internal PosologyUnit(int pointer) : base(pointer)
        {
        }

        /// <summary>
        /// Releases the native unit on the finalizer thread, and only while _pointer is non-zero.
        /// </summary>
        ~PosologyUnit()
        {
            if (_pointer != 0)
            {
                PosologyUnit_release(_pointer);
            }
        }

        public void Dispose()
        {
            // After the release, _pointer is set to 0 so that the finalizer does nothing later.
            PosologyUnit_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return PosologyUnit_getId(_pointer);
            }
        }

        public string Name
        {
            get
            {
                // Marshal.PtrToStringAnsi reads bytes up to the first zero byte and copies them
                // into a new managed string. A zero pointer from native code gives null rather
                // than an empty string. The same holds for every string getter in this class.
                return Marshal.PtrToStringAnsi(PosologyUnit_getName(_pointer));
            }
        }

        public string SingularName
        {
            get
            {
                return Marshal.PtrToStringAnsi(PosologyUnit_getSingularName(_pointer));
            }
        }

        public string PluralName
        {
            get
            {
                return Marshal.PtrToStringAnsi(PosologyUnit_getPluralName(_pointer));
            }
        }

        public string ShortName
        {
            get
            {
                return Marshal.PtrToStringAnsi(PosologyUnit_getShortName(_pointer));
            }
        }

        /// <summary>
        /// Returned as the raw native int with no wrapper, unlike the object getters elsewhere,
        /// which map a zero handle to null.
        /// </summary>
        public int ParentId
        {
            get
            {
                return PosologyUnit_getParentId(_pointer);
            }
        }

        public string ParentName
        {
            get
            {
                // The parent names are read from this unit's own handle. No separate parent object
                // is created.
                return Marshal.PtrToStringAnsi(PosologyUnit_getParentName(_pointer));
            }
        }

        public string ParentPluralName
        {
            get
            {
                return Marshal.PtrToStringAnsi(PosologyUnit_getParentPluralName(_pointer));
            }
        }

        public string ParentShortName
        {
            get
            {
                return Marshal.PtrToStringAnsi(PosologyUnit_getParentShortName(_pointer));
            }
        }

        public double CoefRef
        {
            get
            {
                // Returned as the raw native double. This class applies no scaling or rounding to
                // it.
                return PosologyUnit_getCoefRef(_pointer);
            }
        }

        public GrammaticalGender GramaticalGender
        {
            get
            {
                // The enum is marshaled directly from the native int, so an unnamed code passes
                // through unchanged.
                return PosologyUnit_getGramaticalGender(_pointer);
            }
        }
    }
}
