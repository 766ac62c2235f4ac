/*
 * Wraps a native prescription-mode object, held by an integer handle in _pointer, and reads each
 * property straight from dorroro.dll on every access instead of caching it. Scalar and enum values
 * pass through as returned. The flag getters turn a native char into a bool, and the two list
 * getters wrap freshly returned native list handles in new managed list objects. An explicit
 * Dispose releases the native object; if Dispose is never called, the finalizer does. Dispose
 * zeroes the handle, so the finalizer then skips the release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PrescriptionMode : DalverexBean
    {
        [DllImport("dorroro.dll")]
		internal static extern int PrescriptionMode_getDuration(int instance);

        [DllImport("dorroro.dll")]
		internal static extern UnitType PrescriptionMode_getDurationUnit(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int PrescriptionMode_getSpecialistCenterList(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int PrescriptionMode_getSpecialistList(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isDeliveryRestrictedToHospital(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isInitiallyPrescribedByHospital(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isInitiallyPrescribedBySpecialist(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isPrescribedByHospital(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isPrescribedBySpecialist(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isRenewalBySpecialist(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isSpecificMonitoring(int instance);

        [DllImport("dorroro.dll")]
		internal static extern void PrescriptionMode_release(int list);

        internal PrescriptionMode(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// Runs at garbage collection. A zero handle means Dispose already released the object, so
        /// release is called only for a nonzero handle.
        /// </summary>
        ~PrescriptionMode()
        {
            if (_pointer != 0)
            {
                PrescriptionMode_release(_pointer);
            }
        }

        /// <summary>
        /// Releases the native object at once and sets the handle to zero. After this the finalizer
        /// does nothing, and any later property read passes a zero handle to the native getters.
        /// </summary>
        public void Dispose()
        {
            PrescriptionMode_release(_pointer);
            _pointer = 0;
        }

        public int Duration
        {
            get
            {
                return PrescriptionMode_getDuration(_pointer);
            }
        }

        public UnitType DurationUnit
        {
            get
            {
                return PrescriptionMode_getDurationUnit(_pointer);
            }
        }

        /// <summary>
        /// Each read asks the native side for a list handle and wraps it in a new
        /// SpecialistCenterList with no zero check. Two reads therefore give two separate wrappers;
        /// SpecialistList below works the same way.
        /// </summary>
        public SpecialistCenterList SpecialistCenterList
        {
            get
            {
                return new SpecialistCenterList(PrescriptionMode_getSpecialistCenterList(_pointer));
            }
        }

        public SpecialistList SpecialistList
        {
            get
            {
                return new SpecialistList(PrescriptionMode_getSpecialistList(_pointer));
            }
        }

        /// <summary>
        /// Any nonzero char counts as true: '\0' gives false, while '\x01' or 'Y' gives true. The
        /// other flag getters below follow the same rule.
        /// </summary>
        public bool DeliveryRestrictedToHospital
        {
            get
            {
                return PrescriptionMode_isDeliveryRestrictedToHospital(_pointer) != '\0';
            }
        }

        public bool InitiallyPrescribedByHospital
        {
            get
            {
                return PrescriptionMode_isInitiallyPrescribedByHospital(_pointer) != '\0';
            }
        }

        public bool InitiallyPrescribedBySpecialist
        {
            get
            {
                return PrescriptionMode_isInitiallyPrescribedBySpecialist(_pointer) != '\0';
            }
        }

        public bool PrescribedByHospital
        {
            get
            {
                return PrescriptionMode_isPrescribedByHospital(_pointer) != '\0';
            }
        }

        public bool PrescribedBySpecialist
        {
            get
            {
                return PrescriptionMode_isPrescribedBySpecialist(_pointer) != '\0';
            }
        }

        public bool RenewalBySpecialist
        {
            get
            {
                return PrescriptionMode_isRenewalBySpecialist(_pointer) != '\0';
            }
        }

        public bool SpecificMonitoring
        {
            get
            {
                return PrescriptionMode_isSpecificMonitoring(_pointer) != '\0';
            }
        }
    }
}
