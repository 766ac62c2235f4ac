/*
 * Exposes contra-indication searches over dorroro.dll: each method forwards its arguments, with
 * the stored vapi handle, to one native search and wraps a nonzero result handle in the matching
 * list or entity class, or returns null for zero. GetInstance has to set vapi before any search,
 * because every native call takes it as its first argument. Id collections are copied into int
 * arrays and sent with their lengths. Methods that take patient data encode an optional date of
 * birth as seconds since the Unix epoch and pass a pointer to that value, or a null pointer when
 * no date is given.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class ContraIndicationService : AbstractDalverexService<ContraIndicationService>
    {
        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchByCim10Id(int vapi, int cim10Id);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchByCommonNameGroupIdAndCim10Ids(int vapi, int commonNameGroupId, int[] cim10Ids, int ncim10Ids);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchByCommonNameGroupIdAndCim10IdsWithChildren(int vapi, int commonNameGroupId, int[] cim10Ids, int ncim10Ids);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchByCommonNameGroupIdAndEpp(int vapi, int commonNameGroupId, IntPtr dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchByCommonNameGroupIdsAndEpp(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, IntPtr dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchById(int vapi, int contraIndicationId);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchByProductId(int vapi, int productId);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchByProductsIdsAndEpp(int vapi, int[] productIds, int nproductIds, IntPtr dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchBySfmgId(int vapi, int sfmgId);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchContraIndicationCim10CoupleAndChildrenByIds(int vapi, int[] productIds, int nproductIds, int[] cim10Ids, int ncim10Ids);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchContraIndicationCim10CoupleByIds(int vapi, int[] productIds, int nproductIds, int[] cim10Ids, int ncim10Ids);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchContraIndicationEPPCoupleByIds(int vapi, int[] productIds, int nproductIds, IntPtr dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);

        [DllImport ("dorroro.dll")]
        extern static int ContraIndicationService_searchContraIndicationProductCoupleById(int vapi, int productId);

        /// <summary>
        /// Holds the handle given to GetInstance and passed first to every native search; until it
        /// is set it holds 0.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Stores the handle on this same object and returns it, so a later call replaces the
        /// handle for every holder of the instance.
        /// </summary>
        internal override ContraIndicationService GetInstance(int vapi)
        {
            this.vapi = vapi;

            return this;
        }

        public ContraIndicationList SearchByCim10Id(int cim10Id)
        {
            // A zero result means nothing was found, so null is returned rather than an empty
            // list.
            var p = ContraIndicationService_searchByCim10Id(vapi, cim10Id);
            if (p != 0)
            {
                return new ContraIndicationList(p);
            }
            return null;
        }

        public CommonNameGroupContraIndicationList SearchByCommonNameGroupId(int commonNameGroupId)
        {
            var p = ContraIndicationService_searchByCommonNameGroupId(vapi, commonNameGroupId);
            if (p != 0)
            {
                return new CommonNameGroupContraIndicationList(p);
            }
            return null;
        }

        public CommonNameGroupContraIndicationCim10List SearchByCommonNameGroupIdAndCim10Ids(int commonNameGroupId, IEnumerable<int> cim10Ids)
        {
            var p = 0;
            // The sequence is copied into an array so its elements and count can be marshalled. An
            // empty sequence sends a zero-length array with count 0, and a null one makes the List
            // constructor throw ArgumentNullException.
            var __cim10Ids = new List<int>(cim10Ids).ToArray();
            p = ContraIndicationService_searchByCommonNameGroupIdAndCim10Ids(vapi, commonNameGroupId, __cim10Ids, __cim10Ids.Length);
            if (p != 0)
            {
                return new CommonNameGroupContraIndicationCim10List(p);
            }
            return null;
        }

        public CommonNameGroupContraIndicationCim10List SearchByCommonNameGroupIdAndCim10IdsWithChildren(int commonNameGroupId, IEnumerable<int> cim10Ids)
        {
            var p = 0;
            var __cim10Ids = new List<int>(cim10Ids).ToArray();
            // Marshalling is the same as in the method above; only the native function differs,
            // and the two share a result type.
            p = ContraIndicationService_searchByCommonNameGroupIdAndCim10IdsWithChildren(vapi, commonNameGroupId, __cim10Ids, __cim10Ids.Length);
            if (p != 0)
            {
                return new CommonNameGroupContraIndicationCim10List(p);
            }
            return null;
        }

        public unsafe CommonNameGroupContraIndicationEppList SearchByCommonNameGroupIdAndEpp(int commonNameGroupId, DateTime? dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender)
        {
            var p = 0;
            // Seconds since 1970-01-01 UTC, truncated toward zero by the long cast: 1970-01-02
            // 00:00:00.7 gives 86400, and dates before 1970 give negative values. DateTime
            // subtraction works on ticks and ignores Kind, so the date is used as given.
            long __dateOfBirth = (dateOfBirth == null ? 0 : (long)((DateTime)dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds);
            // The address of this local stays valid only while the method runs, which covers the
            // native call. A missing date becomes a null pointer rather than a pointer to 0, so an
            // absent date and the epoch itself reach the native side differently.
            IntPtr ___dateOfBirth = (dateOfBirth == null ? IntPtr.Zero : new IntPtr(&__dateOfBirth));
            // weight, weeksOfAmenorrhoea and creatinClearance pass through as plain ints, with no
            // check or conversion.
            p = ContraIndicationService_searchByCommonNameGroupIdAndEpp(vapi, commonNameGroupId, ___dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
            if (p != 0)
            {
                return new CommonNameGroupContraIndicationEppList(p);
            }
            return null;
        }

        public unsafe CommonNameGroupContraIndicationEppList SearchByCommonNameGroupIdsAndEpp(IEnumerable<int> commonNameGroupIds, DateTime? dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender)
        {
            var p = 0;
            // Group ids are copied to an array and sent with their length, and the date is then
            // encoded the same way as in SearchByCommonNameGroupIdAndEpp.
            var __commonNameGroupIds = new List<int>(commonNameGroupIds).ToArray();
            long __dateOfBirth = (dateOfBirth == null ? 0 : (long)((DateTime)dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds);
            IntPtr ___dateOfBirth = (dateOfBirth == null ? IntPtr.Zero : new IntPtr(&__dateOfBirth));
            p = ContraIndicationService_searchByCommonNameGroupIdsAndEpp(vapi, __commonNameGroupIds, __commonNameGroupIds.Length, ___dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
            if (p != 0)
            {
                return new CommonNameGroupContraIndicationEppList(p);
            }
            return null;
        }

        public ContraIndication SearchById(int contraIndicationId)
        {
            // This search returns a single entity, so zero maps to null instead of to a list.
            var p = ContraIndicationService_searchById(vapi, contraIndicationId);
            if (p != 0)
            {
                return new ContraIndication(p);
            }
            return null;
        }

        public ContraIndicationList SearchByName(string name)
        {
            // LPStr marshals the name as a null-terminated ANSI string for the duration of the
            // call, so characters outside the ANSI code page may not survive the conversion.
            var p = ContraIndicationService_searchByName(vapi, name);
            if (p != 0)
            {
                return new ContraIndicationList(p);
            }
            return null;
        }

        public ContraIndicationProductCoupleList SearchByProductId(int productId)
        {
            // Returns the same list type as SearchContraIndicationProductCoupleById, but goes
            // through a different native search.
            var p = ContraIndicationService_searchByProductId(vapi, productId);
            if (p != 0)
            {
                return new ContraIndicationProductCoupleList(p);
            }
            return null;
        }

        public unsafe ProductContraIndicationEppList SearchByProductsIdsAndEpp(IEnumerable<int> productIds, DateTime? dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender)
        {
            var p = 0;
            // Product ids and the date of birth are prepared as in the group-id searches; only the
            // native function and the result type differ.
            var __productIds = new List<int>(productIds).ToArray();
            long __dateOfBirth = (dateOfBirth == null ? 0 : (long)((DateTime)dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds);
            IntPtr ___dateOfBirth = (dateOfBirth == null ? IntPtr.Zero : new IntPtr(&__dateOfBirth));
            p = ContraIndicationService_searchByProductsIdsAndEpp(vapi, __productIds, __productIds.Length, ___dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
            if (p != 0)
            {
                return new ProductContraIndicationEppList(p);
            }
            return null;
        }

        public ContraIndicationList SearchBySfmgId(int sfmgId)
        {
            // Zero maps to null, and a nonzero handle gives the same list type as SearchByCim10Id
            // and SearchByName.
            var p = ContraIndicationService_searchBySfmgId(vapi, sfmgId);
            if (p != 0)
            {
                return new ContraIndicationList(p);
            }
            return null;
        }

        public ContraIndicationCim10CoupleList SearchContraIndicationCim10CoupleAndChildrenByIds(IEnumerable<int> productIds, IEnumerable<int> cim10Ids)
        {
            var p = 0;
            // Both sequences are copied to arrays and each is sent with its own length, so the two
            // counts may differ; for example, 3 product ids can go with 1 Cim10 id.
            var __productIds = new List<int>(productIds).ToArray();
            var __cim10Ids = new List<int>(cim10Ids).ToArray();
            p = ContraIndicationService_searchContraIndicationCim10CoupleAndChildrenByIds(vapi, __productIds, __productIds.Length, __cim10Ids, __cim10Ids.Length);
            if (p != 0)
            {
                return new ContraIndicationCim10CoupleList(p);
            }
            return null;
        }

        public ContraIndicationCim10CoupleList SearchContraIndicationCim10CoupleByIds(IEnumerable<int> productIds, IEnumerable<int> cim10Ids)
        {
            var p = 0;
            var __productIds = new List<int>(productIds).ToArray();
            var __cim10Ids = new List<int>(cim10Ids).ToArray();
            // Same arrays and counts as SearchContraIndicationCim10CoupleAndChildrenByIds, sent to
            // a different native search with the same result type.
            p = ContraIndicationService_searchContraIndicationCim10CoupleByIds(vapi, __productIds, __productIds.Length, __cim10Ids, __cim10Ids.Length);
            if (p != 0)
            {
                return new ContraIndicationCim10CoupleList(p);
            }
            return null;
        }

        public unsafe ContraIndicationEPPCoupleList SearchContraIndicationEPPCoupleByIds(IEnumerable<int> productIds, DateTime? dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender)
        {
            var p = 0;
            var __productIds = new List<int>(productIds).ToArray();
            // Encoded as in the other patient-data searches, and a null date of birth becomes a
            // null pointer.
            long __dateOfBirth = (dateOfBirth == null ? 0 : (long)((DateTime)dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds);
            IntPtr ___dateOfBirth = (dateOfBirth == null ? IntPtr.Zero : new IntPtr(&__dateOfBirth));
            p = ContraIndicationService_searchContraIndicationEPPCoupleByIds(vapi, __productIds, __productIds.Length, ___dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
            if (p != 0)
            {
                return new ContraIndicationEPPCoupleList(p);
            }
            return null;
        }

        public ContraIndicationProductCoupleList SearchContraIndicationProductCoupleById(int productId)
        {
            // A nonzero handle is wrapped in a ContraIndicationProductCoupleList, and zero yields
            // null.
            var p = ContraIndicationService_searchContraIndicationProductCoupleById(vapi, productId);
            if (p != 0)
            {
                return new ContraIndicationProductCoupleList(p);
            }
            return null;
        }
    }
}
