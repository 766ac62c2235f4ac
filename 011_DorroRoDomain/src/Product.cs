/*
 * Wraps a native drug product record by its integer handle, and every property is a direct call
 * into dorroro.dll on each access, so nothing is cached. Enum, int and float values are returned
 * as the native side gives them. Text fields are copied from native ANSI strings into managed
 * strings, and char flags become bools by testing for nonzero. The two market dates arrive as Unix
 * seconds and become UTC DateTime values. Dispose releases the native object; if it is never
 * called, the finalizer does.
 */
using System.Runtime.InteropServices;
using System;

namespace DorroRo.Domain
{
    public class Product : DalverexBean
    {
        [DllImport("dorroro.dll")]
		internal static extern AmmType Product_getAmmType(int instance);

        /// <summary>
        /// Returns a pointer to a native null-terminated ANSI string rather than a string, so the
        /// getter marshals it itself. The other IntPtr entry points here work the same way.
        /// </summary>
        [DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getAmmTypeLabel(int instance);

        [DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getCis(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int Product_getCommonNameGroupId(int instance);

        [DllImport("dorroro.dll")]
		internal static extern DispensationPlace Product_getDispensationPlace(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char Product_getDrugInSport(int instance);

        [DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getFlavor(int instance);

        [DllImport("dorroro.dll")]
		internal static extern GenericType Product_getGenericType(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int Product_getId(int instance);

        [DllImport("dorroro.dll")]
		internal static extern ListType Product_getList(int instance);

        [DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getListValue(int instance);

        [DllImport("dorroro.dll")]
		internal static extern MarketStatus Product_getMarketStatus(int instance);

        [DllImport("dorroro.dll")]
		internal static extern float Product_getMaxUcdRangePrice(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char Product_getMidwife(int instance);

        [DllImport("dorroro.dll")]
		internal static extern float Product_getMinUcdRangePrice(int instance);

        [DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getName(int instance);

        /// <summary>
        /// Seconds since the Unix epoch; the OffMarketDate and OnMarketDate getters treat zero as
        /// no date.
        /// </summary>
        [DllImport("dorroro.dll")]
		internal static extern long Product_getOffMarketDate(int instance);

        [DllImport("dorroro.dll")]
		internal static extern long Product_getOnMarketDate(int instance);

        [DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getPerVolume(int instance);

        [DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getPerVolumeUnit(int instance);

        [DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getPrescriptionName(int instance);

        [DllImport("dorroro.dll")]
		internal static extern RefundRate Product_getRefundingRate(int instance);

        [DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getRefundingRateValue(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char Product_getSafetyAlert(int instance);

        [DllImport("dorroro.dll")]
		internal static extern ProductType Product_getType(int instance);

        [DllImport("dorroro.dll")]
		internal static extern Vigilance Product_getVigilance(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char Product_isExceptional(int instance);

        [DllImport("dorroro.dll")]
		internal static extern char Product_isWithoutPrescr(int instance);

        [DllImport("dorroro.dll")]
		internal static extern void Product_release(int list);

        internal Product(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// Releases only a nonzero handle, because Dispose sets the handle to zero after its own
        /// release.
        /// </summary>
        ~Product()
        {
            if (_pointer != 0)
            {
                Product_release(_pointer);
            }
        }

        /// <summary>
        /// Frees the native product now. The handle is then zero, so the finalizer skips its
        /// release, and any later property read passes zero to the native getters.
        /// </summary>
        public void Dispose()
        {
            Product_release(_pointer);
            _pointer = 0;
        }

        public AmmType AmmType
        {
            get
            {
                return Product_getAmmType(_pointer);
            }
        }

        /// <summary>
        /// PtrToStringAnsi copies characters up to the first null byte into a new managed string
        /// and returns null for a zero pointer, so this and the other string properties can yield
        /// null.
        /// </summary>
        public string AmmTypeLabel
        {
            get
            {
                return Marshal.PtrToStringAnsi(Product_getAmmTypeLabel(_pointer));
            }
        }

        public string Cis
        {
            get
            {
                return Marshal.PtrToStringAnsi(Product_getCis(_pointer));
            }
        }

        public int CommonNameGroupId
        {
            get
            {
                return Product_getCommonNameGroupId(_pointer);
            }
        }

        public DispensationPlace DispensationPlace
        {
            get
            {
                return Product_getDispensationPlace(_pointer);
            }
        }

        /// <summary>
        /// True for any nonzero char returned and false only for '\0'. Midwife, SafetyAlert,
        /// Exceptional and WithoutPrescr convert the same way.
        /// </summary>
        public bool DrugInSport
        {
            get
            {
                return Product_getDrugInSport(_pointer) != '\0';
            }
        }

        public string Flavor
        {
            get
            {
                return Marshal.PtrToStringAnsi(Product_getFlavor(_pointer));
            }
        }

        public GenericType GenericType
        {
            get
            {
                return Product_getGenericType(_pointer);
            }
        }

        /// <summary>
        /// Identifier read from the native object. The couple classes and ProductList reach
        /// products through handles, not through this Id.
        /// </summary>
        public int Id
        {
            get
            {
                return Product_getId(_pointer);
            }
        }

        public ListType List
        {
            get
            {
                return Product_getList(_pointer);
            }
        }

        public string ListValue
        {
            get
            {
                return Marshal.PtrToStringAnsi(Product_getListValue(_pointer));
            }
        }

        public MarketStatus MarketStatus
        {
            get
            {
                return Product_getMarketStatus(_pointer);
            }
        }

        public float MaxUcdRangePrice
        {
            get
            {
                return Product_getMaxUcdRangePrice(_pointer);
            }
        }

        public bool Midwife
        {
            get
            {
                return Product_getMidwife(_pointer) != '\0';
            }
        }

        public float MinUcdRangePrice
        {
            get
            {
                return Product_getMinUcdRangePrice(_pointer);
            }
        }

        public string Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(Product_getName(_pointer));
            }
        }

        public DateTime OffMarketDate
        {
            get
            {
                long value = Product_getOffMarketDate(_pointer);
                // Zero means no date is set and maps to default(DateTime), not to the epoch
                // itself.
                if(value != 0)
                {
                    // The value counts seconds from midnight UTC at the Unix epoch. For example,
                    // 86400 gives the epoch plus one day, with Kind set to Utc.
                    return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(value);
                }
                // default(DateTime) is the minimum DateTime with Kind Unspecified, which callers
                // can compare against to detect a missing date.
                return default(DateTime);
            }
        }

        /// <summary>
        /// Decoded exactly as OffMarketDate: zero becomes default(DateTime), and any other value is
        /// Unix seconds turned into a UTC DateTime.
        /// </summary>
        public DateTime OnMarketDate
        {
            get
            {
                long value = Product_getOnMarketDate(_pointer);
                if(value != 0)
                {
                    return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(value);
                }
                return default(DateTime);
            }
        }

        public string PerVolume
        {
            get
            {
                return Marshal.PtrToStringAnsi(Product_getPerVolume(_pointer));
            }
        }

        public string PerVolumeUnit
        {
            get
            {
                return Marshal.PtrToStringAnsi(Product_getPerVolumeUnit(_pointer));
            }
        }

        public string PrescriptionName
        {
            get
            {
                return Marshal.PtrToStringAnsi(Product_getPrescriptionName(_pointer));
            }
        }

        /// <summary>
        /// The enum read from the native side. RefundingRateValue below returns a separate native
        /// string, and the two are fetched by different calls and not cross-checked here.
        /// </summary>
        public RefundRate RefundingRate
        {
            get
            {
                return Product_getRefundingRate(_pointer);
            }
        }

        public string RefundingRateValue
        {
            get
            {
                return Marshal.PtrToStringAnsi(Product_getRefundingRateValue(_pointer));
            }
        }

        public bool SafetyAlert
        {
            get
            {
                return Product_getSafetyAlert(_pointer) != '\0';
            }
        }

        public ProductType Type
        {
            get
            {
                return Product_getType(_pointer);
            }
        }

        public Vigilance Vigilance
        {
            get
            {
                return Product_getVigilance(_pointer);
            }
        }

        public bool Exceptional
        {
            get
            {
                return Product_isExceptional(_pointer) != '\0';
            }
        }

        public bool WithoutPrescr
        {
            get
            {
                return Product_isWithoutPrescr(_pointer) != '\0';
            }
        }
    }
}
