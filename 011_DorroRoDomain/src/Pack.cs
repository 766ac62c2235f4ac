/*
 * Exposes a native pack record from dorroro.dll through an int handle. Text fields come back as
 * ANSI string pointers that are copied into managed strings, flags as single chars, prices and
 * quantities as floats, and three coded fields as enums taken directly from the native call. Every
 * property calls its export on each read, with no caching. Dispose releases the handle and sets it
 * to zero; the finalizer releases it only while it is still nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Pack : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Pack_getCip(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Pack_getCip13(int instance);

        /// <summary>
        /// Declaring the enum as the return type makes the marshaller read the enum's underlying
        /// integer directly, with no range check, so the property holds whatever number the library
        /// sent.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern DispensationPlace Pack_getDispensationPlace(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Pack_getDose(int instance);

        /// <summary>
        /// Flags come back as a char, and the properties below treat any nonzero character as true.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern char Pack_getDrugInSport(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Pack_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern MarketStatus Pack_getMarketStatus(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Pack_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern char Pack_getNarcoticPrescription(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Pack_getPrescriptionName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Pack_getProductId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern float Pack_getPublicPrice(int instance);

        [DllImport("dorroro.dll")]
        internal static extern float Pack_getRefundingBase(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Pack_getRefundingRateValue(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Pack_getShortName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern ProductType Pack_getType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern float Pack_getUcdPrice(int instance);

        [DllImport("dorroro.dll")]
        internal static extern float Pack_getUcdQuantity(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Pack_release(int instance);

        internal Pack(int pointer) : base(pointer)
        {
        }

        ~Pack()
        {
            if (_pointer != 0)
            {
                Pack_release(_pointer);
            }
        }

        public void Dispose()
        {
            Pack_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// As with the other text properties, a zero pointer from the library reaches the caller as
        /// null.
        /// </summary>
        public string Cip
        {
            get
            {
                return Marshal.PtrToStringAnsi(Pack_getCip(_pointer));
            }
        }

        public string Cip13
        {
            get
            {
                // Cip and Cip13 come from separate exports and are copied independently; this code
                // does not derive one from the other.
                return Marshal.PtrToStringAnsi(Pack_getCip13(_pointer));
            }
        }

        public DispensationPlace DispensationPlace
        {
            get
            {
                return Pack_getDispensationPlace(_pointer);
            }
        }

        public string Dose
        {
            get
            {
                return Marshal.PtrToStringAnsi(Pack_getDose(_pointer));
            }
        }

        public bool DrugInSport
        {
            get
            {
                // Only the null character maps to false; for example, a returned 'Y' or '0' both
                // read as true, because '0' is character 48.
                return Pack_getDrugInSport(_pointer) != '\0';
            }
        }

        public int Id
        {
            get
            {
                return Pack_getId(_pointer);
            }
        }

        public MarketStatus MarketStatus
        {
            get
            {
                // Because the value comes straight from the native call, it can fall outside the
                // twelve named members, so switches over it should keep a default branch.
                return Pack_getMarketStatus(_pointer);
            }
        }

        public string Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(Pack_getName(_pointer));
            }
        }

        public bool NarcoticPrescription
        {
            get
            {
                // NarcoticPrescription follows the same nonzero-char rule as DrugInSport.
                return Pack_getNarcoticPrescription(_pointer) != '\0';
            }
        }

        public string PrescriptionName
        {
            get
            {
                return Marshal.PtrToStringAnsi(Pack_getPrescriptionName(_pointer));
            }
        }

        public int ProductId
        {
            get
            {
                return Pack_getProductId(_pointer);
            }
        }

        public float PublicPrice
        {
            get
            {
                // Prices are single-precision floats returned exactly as the library gives them,
                // with no rounding or conversion here.
                return Pack_getPublicPrice(_pointer);
            }
        }

        public float RefundingBase
        {
            get
            {
                return Pack_getRefundingBase(_pointer);
            }
        }

        /// <summary>
        /// The refunding rate comes back as text rather than a number, so any parsing is left to
        /// callers.
        /// </summary>
        public string RefundingRateValue
        {
            get
            {
                return Marshal.PtrToStringAnsi(Pack_getRefundingRateValue(_pointer));
            }
        }

        public string ShortName
        {
            get
            {
                return Marshal.PtrToStringAnsi(Pack_getShortName(_pointer));
            }
        }

        public ProductType Type
        {
            get
            {
                // As with DispensationPlace, the ProductType value is returned straight from the
                // native call.
                return Pack_getType(_pointer);
            }
        }

        public float UcdPrice
        {
            get
            {
                return Pack_getUcdPrice(_pointer);
            }
        }

        public float UcdQuantity
        {
            get
            {
                return Pack_getUcdQuantity(_pointer);
            }
        }
    }
}
