/*
 * Exposes one native conservation record as read-only properties backed by dorroro.dll. Each
 * getter calls the native library with the stored handle on every access, so nothing is cached on
 * the managed side. The native object is released by Dispose, or by the finalizer when Dispose was
 * never called.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackConservation : DalverexBean
    {
        #region PackConservation_ methods

        [DllImport("dorroro.dll")]
        internal static extern int      PackConservation_getConservationDuration    (int instance);

        [DllImport("dorroro.dll")]
        internal static extern UnitType PackConservation_getConservationDurationUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int      PackConservation_getId                      (int instance);

        [DllImport("dorroro.dll")]
        internal static extern int      PackConservation_getMaxTemperature          (int instance);

        [DllImport("dorroro.dll")]
        internal static extern int      PackConservation_getMinTemperature          (int instance);

        [DllImport("dorroro.dll")]
        internal static extern int      PackConservation_getPrecautions             (int instance);

        [DllImport("dorroro.dll")]
        internal static extern char     PackConservation_isUnpacked                 (int instance);

        [DllImport("dorroro.dll")]
        internal static extern void     PackConservation_release                    (int list);

        #endregion

        internal PackConservation(int pointer) : base(pointer)
        {
        }

        /// <summary>
        /// Dispose sets _pointer to zero, so this check keeps the finalizer from releasing an
        /// object that Dispose already released.
        /// </summary>
        ~PackConservation()
        {
            if (_pointer != 0)
            {
                PackConservation_release(_pointer);
            }
        }

        public void Dispose()
        {
            PackConservation_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Read the duration together with ConservationDurationUnit, since the number alone carries
        /// no unit.
        /// </summary>
        public int ConservationDuration => PackConservation_getConservationDuration(_pointer);

        public UnitType ConservationDurationUnit => PackConservation_getConservationDurationUnit(_pointer);

        public int Id => PackConservation_getId(_pointer);

        public int MaxTemperature => PackConservation_getMaxTemperature(_pointer);

        public int MinTemperature => PackConservation_getMinTemperature(_pointer);

        /// <summary>
        /// A new list wrapper is built on every read, and the native handle is wrapped as returned,
        /// zero included, with no null check.
        /// </summary>
        public ConservationCautionList Precautions => new ConservationCautionList(PackConservation_getPrecautions(_pointer));

        /// <summary>
        /// The native flag comes back as a char, so any non-NUL value reads as true: '\x01' gives
        /// true and '\0' gives false.
        /// </summary>
        public bool Unpacked => PackConservation_isUnpacked(_pointer) != '\0';
    }
}
