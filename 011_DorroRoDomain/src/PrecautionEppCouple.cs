/*
 * Pairs two values read from one native handle: an Epp returned directly by the native call, and a
 * Precaution returned as a handle that is wrapped in a new object. The couple's own handle is
 * freed by Dispose, or by the finalizer when Dispose was skipped.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PrecautionEppCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern Epp PrecautionEppCouple_getEpp(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PrecautionEppCouple_getPrecaution(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PrecautionEppCouple_release(int instance);

        internal PrecautionEppCouple(int pointer) : base(pointer)
        {
        }

        ~PrecautionEppCouple()
        {
            if (_pointer != 0)
            {
                PrecautionEppCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            // After the release, _pointer is cleared so the finalizer skips this handle.
            PrecautionEppCouple_release(_pointer);
            _pointer = 0;
        }

        public Epp Epp
        {
            get
            {
                // The Epp value comes straight from the native return with no wrapper and no null
                // mapping.
                return PrecautionEppCouple_getEpp(_pointer);
            }
        }

        public Precaution Precaution
        {
            get
            {
                // Each read builds a new Precaution whose finalizer or Dispose releases the
                // returned handle. A zero handle gives null.
                int value = PrecautionEppCouple_getPrecaution(_pointer);
                if (value != 0)
                {
                    return new Precaution(value);
                }
                return null;
            }
        }
    }
}
