/*
 * Reads one alert from a native handle: its type, a dose-count limit and a duration limit. Each
 * getter calls dorroro.dll with the stored handle. The two limits come back as handles and are
 * wrapped in new objects, or null when the handle is zero. The alert's own handle is freed by
 * Dispose, or by the finalizer if Dispose was skipped.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PosologyAlert : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern PosologyAlertType PosologyAlert_getType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PosologyAlert_getNumberOfDoseLimit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PosologyAlert_getDurationLimit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PosologyAlert_release(int instance);

        internal PosologyAlert(int pointer) : base(pointer)
        {
        }

        /// <summary>
        /// Releases the handle only when Dispose has not already set it to 0.
        /// </summary>
        ~PosologyAlert()
        {
            if (_pointer != 0)
            {
                PosologyAlert_release(_pointer);
            }
        }

        public void Dispose()
        {
            PosologyAlert_release(_pointer);
            _pointer = 0;
        }

        public PosologyAlertType Type
        {
            get
            {
                // The enum is marshaled straight from the native int. A code outside the named
                // members is still returned, as that raw value.
                return PosologyAlert_getType(_pointer);
            }
        }

        public NumberOfDoseLimit NumberOfDoseLimit
        {
            get
            {
                // A zero handle means no dose-count limit is attached, and the property yields
                // null instead of a wrapper.
                int value = PosologyAlert_getNumberOfDoseLimit(_pointer);
                if (value != 0)
                {
                    return new NumberOfDoseLimit(value);
                }
                return null;
            }
        }

        public PosologyDuration DurationLimit
        {
            get
            {
                // Each read wraps a fresh handle in a new PosologyDuration. That object releases
                // the handle through its own Dispose or finalizer.
                int value = PosologyAlert_getDurationLimit(_pointer);
                if (value != 0)
                {
                    return new PosologyDuration(value);
                }
                return null;
            }
        }
    }
}
