/*
 * Exposes one native reimbursement schedule entry: act code, refund rate, reference document and a
 * start and end date. Enum values come straight from the native calls. The parallel ...Value calls
 * return string pointers that are read as ANSI text. Dates arrive as Unix seconds and are
 * converted to UTC DateTime values. Release follows the same Dispose-or-finalizer pattern as the
 * other wrappers.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackageReimbursementScheduleItem : DalverexBean
    {
        #region PackageReimbursementScheduleItem_ methods

        [DllImport("dorroro.dll")]
        internal static extern ActCode    PackageReimbursementScheduleItem_getActCode         (int instance);

        /// <summary>
        /// Returns a pointer to a NUL-terminated ANSI string rather than an enum; ActCodeValue
        /// below converts it.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern IntPtr     PackageReimbursementScheduleItem_getActCodeValue    (int instance);

        /// <summary>
        /// The native date is a count of seconds since 1970-01-01 UTC, held in a long so that
        /// values past the range of int still fit.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern long       PackageReimbursementScheduleItem_getEndDate         (int instance);

        [DllImport("dorroro.dll")]
        internal static extern int        PackageReimbursementScheduleItem_getReference       (int instance);

        [DllImport("dorroro.dll")]
        internal static extern RefundRate PackageReimbursementScheduleItem_getRefundingRate  (int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr     PackageReimbursementScheduleItem_getRefundingRateValue(int instance);

        [DllImport("dorroro.dll")]
        internal static extern long       PackageReimbursementScheduleItem_getStartDate       (int instance);

        [DllImport("dorroro.dll")]
        internal static extern void       PackageReimbursementScheduleItem_release(int list);

        #endregion

        internal PackageReimbursementScheduleItem(int pointer) : base(pointer)
        {
        }

        ~PackageReimbursementScheduleItem()
        {
            // Dispose zeroes _pointer, so this guard stops the finalizer from releasing an entry
            // that Dispose has already released.
            if (_pointer != 0)
            {
                PackageReimbursementScheduleItem_release(_pointer);
            }
        }

        public void Dispose()
        {
            PackageReimbursementScheduleItem_release(_pointer);
            _pointer = 0;
        }

        public ActCode ActCode => PackageReimbursementScheduleItem_getActCode(_pointer);

        /// <summary>
        /// Marshal.PtrToStringAnsi copies the text into a managed string on each read, and a zero
        /// pointer gives null.
        /// </summary>
        public string ActCodeValue => Marshal.PtrToStringAnsi(PackageReimbursementScheduleItem_getActCodeValue(_pointer));

        /// <summary>
        /// Date à laquelle s’applique cette continuité de prise en charge
        /// </summary>
        public DateTime EndDate
        {
            get
            {
                var unix = PackageReimbursementScheduleItem_getEndDate(_pointer);
                // Zero stands for no date and returns default(DateTime), which is
                // DateTime.MinValue, not the epoch; any other value is added to the epoch, so
                // 86400 gives one day after 1970-01-01 UTC.
                if (unix != 0) return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(unix);
                return default;
            }
        }

        /// <summary>
        /// Document de référence de la prise en charge concernant cet acte
        /// </summary>
        public Reference Reference
        {
            get
            {
                // The native call returns an id that is passed straight to the Reference
                // constructor.
                int id = PackageReimbursementScheduleItem_getReference(_pointer);
                // Zero means no reference document, so the property returns default instead of
                // building a Reference.
                if (id != 0) return new Reference(id);
                return default;
            }
        }

        /// <summary>
        /// Indique la prise en charge financière de l’acte par les caisses d’assurance maladie
        /// </summary>
        public RefundRate RefundingRate => PackageReimbursementScheduleItem_getRefundingRate(_pointer);

        /// <summary>
        /// Indique la prise en charge financière de l’acte par les caisses d’assurance maladie
        /// </summary>
        public string RefundingRateValue => Marshal.PtrToStringAnsi(PackageReimbursementScheduleItem_getRefundingRateValue(_pointer));

        /// <summary>
        /// Date à laquelle s’applique cette continuité de prise en charge
        /// </summary>
        public DateTime StartDate
        {
            get
            {
                var unix = PackageReimbursementScheduleItem_getStartDate(_pointer);
                // Same conversion as EndDate: zero gives DateTime.MinValue, and any other value is
                // a count of UTC seconds from the epoch.
                if (unix != 0) return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(unix);
                return default;
            }
        }
    }
}
