/*
 * Exposes pack lookups in dorroro.dll as managed methods, each of which forwards its arguments,
 * preceded by the vapi handle, to a single native function and wraps the integer handle it
 * returns. Sequence arguments are first copied into arrays so they can be sent together with their
 * lengths, and strings go out as ANSI pointers. A returned handle of 0 becomes null, while any
 * other value becomes a Pack, a list or a paged result object. The two refund-rate methods instead
 * return the native RefundRate value as it comes. vapi is set only by GetInstance, and until then
 * every call passes 0.
 */
using System.Collections.Generic;
using DorroRo.Domain;
using System.Runtime.InteropServices;

namespace DorroRo.Services
{
    /// <summary>
    /// The base class is parameterised with this class itself, which matches the GetInstance
    /// override returning this same object.
    /// </summary>
    public class PackService : AbstractDalverexService<PackService>
    {
        /// <summary>
        /// The native handle sent as the first argument to every import; it is written only by
        /// GetInstance and defaults to 0.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Native functions that take a sequence receive a raw array plus a separate count, because
        /// the array pointer carries no length; the wrappers below pass each array's own Length as
        /// that count.
        /// </summary>
        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_getAllPackages")]
        private static extern int PackService_getAllPackages(int vapi, PackApiFilter packApiFilter, ProductType[] types, int ntypes, MarketStatus[] marketStatuses, int nmarketStatuses, int pageNumber, int pageSize);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_getPackFullByIds")]
        private static extern int PackService_getPackFullByIds(int vapi, int[] packageIds, int npackageIds, Aggregate[] aggregates, int naggregates);

        /// <summary>
        /// Unlike most imports, this one returns RefundRate directly rather than an integer handle,
        /// so its wrapper has no zero test.
        /// </summary>
        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_getRefundingRate")]
        private static extern RefundRate PackService_getRefundingRate(int vapi, int packId, int indicationId);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_getReimbursementSchedule")]
        private static extern int PackService_getReimbursementSchedule(int vapi, int[] packIds, int npackIds, ReimbursementScheduleFilter reimbursementScheduleFilter);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_getUnits")]
        private static extern int PackService_getUnits(int vapi, int packId);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByAldId")]
        private static extern int PackService_searchByAldId(int vapi, int aldId, int pageNumber, int pageSize);

        /// <summary>
        /// LPStr sends the managed string as a null-terminated ANSI char pointer; every string
        /// parameter below is marshalled the same way.
        /// </summary>
        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByCip")]
        private static extern int PackService_searchByCip(int vapi, [MarshalAs(UnmanagedType.LPStr)] string cip);

        /// <summary>
        /// Each element of cips is marshalled as its own ANSI string, so the native side gets an
        /// array of char pointers whose length is ncips.
        /// </summary>
        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByCodes")]
        private static extern int PackService_searchByCodes(int vapi, [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] string[] cips, int ncips);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByCompanyId")]
        private static extern int PackService_searchByCompanyId(int vapi, int companyId);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByCompanyIdAndType")]
        private static extern int PackService_searchByCompanyIdAndType(int vapi, int companyId, CompanyType type);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByEphmraId")]
        private static extern int PackService_searchByEphmraId(int vapi, int ephmraId);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchById")]
        private static extern int PackService_searchById(int vapi, int packId);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByIds")]
        private static extern int PackService_searchByIds(int vapi, int[] packageIds, int npackageIds);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByIndicationId")]
        private static extern int PackService_searchByIndicationId(int vapi, int indicationId);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByIndicationIds")]
        private static extern int PackService_searchByIndicationIds(int vapi, int[] indicationIds, int nindicationIds);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByIndicationLESCode")]
        private static extern int PackService_searchByIndicationLESCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] string indicationLESCode, int pageNumber, int pageSize);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByIndicatorIds")]
        private static extern int PackService_searchByIndicatorIds(int vapi, int[] indicators, int nindicators, SetOperatorType operatorType, int pageNumber, int pageSize);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByLpprIds")]
        private static extern int PackService_searchByLpprIds(int vapi, int[] lpprIds, int nlpprIds, int pageNumber, int pageSize);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByName")]
        private static extern int PackService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByNameTypesAndMarketStatuses")]
        private static extern int PackService_searchByNameTypesAndMarketStatuses(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name, ProductType[] types, int ntypes, MarketStatus[] marketStatuses, int nmarketStatuses);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByNameWithPagedResult")]
        private static extern int PackService_searchByNameWithPagedResult(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name, ProductType[] types, int ntypes, MarketStatus[] marketStatuses, int nmarketStatuses, int pageNumber, int pageSize);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByOtherIndicationCode")]
        private static extern int PackService_searchByOtherIndicationCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] string otherIndicationCode, int pageNumber, int pageSize);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByProductId")]
        private static extern int PackService_searchByProductId(int vapi, int productId);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByProductIds")]
        private static extern int PackService_searchByProductIds(int vapi, int[] productIds, int nproductIds, int pageNumber, int pageSize);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByProductRangeIds")]
        private static extern int PackService_searchByProductRangeIds(int vapi, int[] productRangeIds, int nproductRangeIds);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByTypedCodes")]
        private static extern int PackService_searchByTypedCodes(int vapi, SearchPackCode searchPackCode, [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] string[] codes, int ncodes);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchByUcdId")]
        private static extern int PackService_searchByUcdId(int vapi, int ucdId);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchNewlyAvailablePacks")]
        private static extern int PackService_searchNewlyAvailablePacks(int vapi);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchPackIndicatorsByPackIds")]
        private static extern int PackService_searchPackIndicatorsByPackIds(int vapi, int[] packIds, int npackIds);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PackService_searchRefundingRateByIndicationId")]
        private static extern RefundRate PackService_searchRefundingRateByIndicationId(int vapi, int packId, int indicationId);

        /// <summary>
        /// Stores the handle and returns this same object rather than a new one, so a later call
        /// overwrites vapi for every holder of the instance.
        /// </summary>
        internal override PackService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Sends the filter, both sequences and the paging values to the native call. For example,
        /// two product types and an empty status sequence produce arrays of length 2 and 0, passed
        /// with counts 2 and 0.
        /// </summary>
        public PagedResultPack GetAllPackages(PackApiFilter packApiFilter, IEnumerable<ProductType> types, IEnumerable<MarketStatus> marketStatuses, int pageNumber, int pageSize)
        {
            int result;
            // new List<T> throws ArgumentNullException on a null sequence, so a null types or
            // marketStatuses fails here before any native call is made; an empty sequence yields a
            // zero-length array.
            ProductType[] tmpArray0 = new List<ProductType>(types).ToArray();
            MarketStatus[] tmpArray1 = new List<MarketStatus>(marketStatuses).ToArray();
            // pageNumber and pageSize are forwarded as given; this method checks no range on them.
            result = PackService_getAllPackages(vapi, packApiFilter, tmpArray0, tmpArray0.Length, tmpArray1, tmpArray1.Length, pageNumber, pageSize);
            // A zero handle reaches the caller as null; any other value is handed to the wrapper
            // as its handle.
            if (result != 0)
            {
                return new PagedResultPack(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Copies both the id and aggregate sequences to arrays; an empty aggregates sequence still
        /// sends a zero-length array with count 0.
        /// </summary>
        public PackFullList GetPackFullByIds(IEnumerable<int> packageIds, IEnumerable<Aggregate> aggregates)
        {
            int result;
            int[] tmpArray0 = new List<int>(packageIds).ToArray();
            Aggregate[] tmpArray1 = new List<Aggregate>(aggregates).ToArray();
            // The argument order follows the import: ids array, its count, aggregates array, its
            // count.
            result = PackService_getPackFullByIds(vapi, tmpArray0, tmpArray0.Length, tmpArray1, tmpArray1.Length);
            if (result != 0)
            {
                return new PackFullList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// The native RefundRate is returned unchanged, with no null mapping and no wrapper object.
        /// </summary>
        public RefundRate GetRefundingRate(int packId, int indicationId)
        {
            RefundRate result;
            result = PackService_getRefundingRate(vapi, packId, indicationId);
            return result;
        }

        /// <summary>
        /// Only packIds is copied to an array; the filter goes to the native call as given.
        /// </summary>
        public PackageReimbursementCoupleList GetReimbursementSchedule(IEnumerable<int> packIds, ReimbursementScheduleFilter reimbursementScheduleFilter)
        {
            int result;
            int[] tmpArray0 = new List<int>(packIds).ToArray();
            result = PackService_getReimbursementSchedule(vapi, tmpArray0, tmpArray0.Length, reimbursementScheduleFilter);
            if (result != 0)
            {
                return new PackageReimbursementCoupleList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns the units of one pack as a ConvertibleUnitList, or null when the native call
        /// returns 0.
        /// </summary>
        public ConvertibleUnitList GetUnits(int packId)
        {
            int result;
            result = PackService_getUnits(vapi, packId);
            if (result != 0)
            {
                return new ConvertibleUnitList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// One of the paged lookups: the page number and size go straight to the native side, and a
        /// non-zero handle comes back as a PagedResultPack.
        /// </summary>
        public PagedResultPack SearchByAldId(int aldId, int pageNumber, int pageSize)
        {
            int result;
            result = PackService_searchByAldId(vapi, aldId, pageNumber, pageSize);
            if (result != 0)
            {
                return new PagedResultPack(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns a single Pack for one cip, not a list; SearchByCodes takes several codes and
        /// returns a PackList.
        /// </summary>
        public Pack SearchByCip(string cip)
        {
            int result;
            result = PackService_searchByCip(vapi, cip);
            if (result != 0)
            {
                return new Pack(result);
            }
            else
            {
                return null;
            }
        }

        public PackList SearchByCodes(IEnumerable<string> cips)
        {
            int result;
            // With three codes, this array has three elements and ncips is 3; a null element
            // inside the sequence is copied as it is.
            string[] tmpArray0 = new List<string>(cips).ToArray();
            result = PackService_searchByCodes(vapi, tmpArray0, tmpArray0.Length);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns a PackList for one company id, or null on a zero handle.
        /// </summary>
        public PackList SearchByCompanyId(int companyId)
        {
            int result;
            result = PackService_searchByCompanyId(vapi, companyId);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Same as SearchByCompanyId, except that type is also passed through to the native call.
        /// </summary>
        public PackList SearchByCompanyIdAndType(int companyId, CompanyType type)
        {
            int result;
            result = PackService_searchByCompanyIdAndType(vapi, companyId, type);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns a PackList for the given id, or null when the native call returns 0.
        /// </summary>
        public PackList SearchByEphmraId(int ephmraId)
        {
            int result;
            result = PackService_searchByEphmraId(vapi, ephmraId);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns a single Pack for one id; SearchByIds takes many ids and returns a PackList.
        /// </summary>
        public Pack SearchById(int packId)
        {
            int result;
            result = PackService_searchById(vapi, packId);
            if (result != 0)
            {
                return new Pack(result);
            }
            else
            {
                return null;
            }
        }

        public PackList SearchByIds(IEnumerable<int> packageIds)
        {
            int result;
            // Duplicates in packageIds are copied into the array as they stand; nothing here
            // removes or sorts them.
            int[] tmpArray0 = new List<int>(packageIds).ToArray();
            result = PackService_searchByIds(vapi, tmpArray0, tmpArray0.Length);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns a PackList for one indication id, or null on a zero handle.
        /// </summary>
        public PackList SearchByIndicationId(int indicationId)
        {
            int result;
            result = PackService_searchByIndicationId(vapi, indicationId);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Takes several indication ids at once, copied to an array and sent with their count.
        /// </summary>
        public PackList SearchByIndicationIds(IEnumerable<int> indicationIds)
        {
            int result;
            int[] tmpArray0 = new List<int>(indicationIds).ToArray();
            result = PackService_searchByIndicationIds(vapi, tmpArray0, tmpArray0.Length);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// The code goes out as an ANSI string together with the page number and page size.
        /// </summary>
        public PagedResultPack SearchByIndicationLESCode(string indicationLESCode, int pageNumber, int pageSize)
        {
            int result;
            result = PackService_searchByIndicationLESCode(vapi, indicationLESCode, pageNumber, pageSize);
            if (result != 0)
            {
                return new PagedResultPack(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// The indicator ids become an array sent with their count, followed by operatorType and
        /// the paging values, in the order the import declares them.
        /// </summary>
        public PagedResultPack SearchByIndicatorIds(IEnumerable<int> indicators, SetOperatorType operatorType, int pageNumber, int pageSize)
        {
            int result;
            int[] tmpArray0 = new List<int>(indicators).ToArray();
            result = PackService_searchByIndicatorIds(vapi, tmpArray0, tmpArray0.Length, operatorType, pageNumber, pageSize);
            if (result != 0)
            {
                return new PagedResultPack(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Unlike the other paged searches, this one wraps the non-zero handle as
        /// PagedResultPackLpprCouple rather than PagedResultPack.
        /// </summary>
        public PagedResultPackLpprCouple SearchByLpprIds(IEnumerable<int> lpprIds, int pageNumber, int pageSize)
        {
            int result;
            int[] tmpArray0 = new List<int>(lpprIds).ToArray();
            result = PackService_searchByLpprIds(vapi, tmpArray0, tmpArray0.Length, pageNumber, pageSize);
            if (result != 0)
            {
                return new PagedResultPackLpprCouple(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Unpaged name search: the name goes out as an ANSI string and a non-zero handle comes
        /// back as a PackList.
        /// </summary>
        public PackList SearchByName(string name)
        {
            int result;
            result = PackService_searchByName(vapi, name);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Takes the same name, type and status inputs as SearchByNameWithPagedResult but no paging
        /// values, and returns a PackList instead of a paged result.
        /// </summary>
        public PackList SearchByNameTypesAndMarketStatuses(string name, IEnumerable<ProductType> types, IEnumerable<MarketStatus> marketStatuses)
        {
            int result;
            ProductType[] tmpArray0 = new List<ProductType>(types).ToArray();
            MarketStatus[] tmpArray1 = new List<MarketStatus>(marketStatuses).ToArray();
            result = PackService_searchByNameTypesAndMarketStatuses(vapi, name, tmpArray0, tmpArray0.Length, tmpArray1, tmpArray1.Length);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Name search with both filter arrays and their counts, followed by the page number and
        /// size; an empty types or marketStatuses sequence is sent as count 0.
        /// </summary>
        public PagedResultPack SearchByNameWithPagedResult(string name, IEnumerable<ProductType> types, IEnumerable<MarketStatus> marketStatuses, int pageNumber, int pageSize)
        {
            int result;
            ProductType[] tmpArray0 = new List<ProductType>(types).ToArray();
            MarketStatus[] tmpArray1 = new List<MarketStatus>(marketStatuses).ToArray();
            result = PackService_searchByNameWithPagedResult(vapi, name, tmpArray0, tmpArray0.Length, tmpArray1, tmpArray1.Length, pageNumber, pageSize);
            if (result != 0)
            {
                return new PagedResultPack(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// The code is marshalled as ANSI and sent with the paging values; a zero handle becomes
        /// null.
        /// </summary>
        public PagedResultPack SearchByOtherIndicationCode(string otherIndicationCode, int pageNumber, int pageSize)
        {
            int result;
            result = PackService_searchByOtherIndicationCode(vapi, otherIndicationCode, pageNumber, pageSize);
            if (result != 0)
            {
                return new PagedResultPack(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Takes one product id and returns an unpaged PackList; SearchByProductIds takes several
        /// ids and pages its result.
        /// </summary>
        public PackList SearchByProductId(int productId)
        {
            int result;
            result = PackService_searchByProductId(vapi, productId);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        public PagedResultPack SearchByProductIds(IEnumerable<int> productIds, int pageNumber, int pageSize)
        {
            int result;
            // The product ids are copied to an array, and its Length is sent as nproductIds.
            int[] tmpArray0 = new List<int>(productIds).ToArray();
            result = PackService_searchByProductIds(vapi, tmpArray0, tmpArray0.Length, pageNumber, pageSize);
            if (result != 0)
            {
                return new PagedResultPack(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Wraps a non-zero handle as ProductRangePackCoupleList, the only method here that returns
        /// that type.
        /// </summary>
        public ProductRangePackCoupleList SearchByProductRangeIds(IEnumerable<int> productRangeIds)
        {
            int result;
            int[] tmpArray0 = new List<int>(productRangeIds).ToArray();
            result = PackService_searchByProductRangeIds(vapi, tmpArray0, tmpArray0.Length);
            if (result != 0)
            {
                return new ProductRangePackCoupleList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// searchPackCode is passed alongside the code strings, which are marshalled as in
        /// SearchByCodes.
        /// </summary>
        public PackList SearchByTypedCodes(SearchPackCode searchPackCode, IEnumerable<string> codes)
        {
            int result;
            string[] tmpArray0 = new List<string>(codes).ToArray();
            result = PackService_searchByTypedCodes(vapi, searchPackCode, tmpArray0, tmpArray0.Length);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns a PackList for one id, or null on a zero handle.
        /// </summary>
        public PackList SearchByUcdId(int ucdId)
        {
            int result;
            result = PackService_searchByUcdId(vapi, ucdId);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Takes no argument besides vapi; a non-zero handle becomes a PackList.
        /// </summary>
        public PackList SearchNewlyAvailablePacks()
        {
            int result;
            result = PackService_searchNewlyAvailablePacks(vapi);
            if (result != 0)
            {
                return new PackList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Copies packIds to an array and wraps a non-zero handle as a PackIndicatorsList.
        /// </summary>
        public PackIndicatorsList SearchPackIndicatorsByPackIds(IEnumerable<int> packIds)
        {
            int result;
            int[] tmpArray0 = new List<int>(packIds).ToArray();
            result = PackService_searchPackIndicatorsByPackIds(vapi, tmpArray0, tmpArray0.Length);
            if (result != 0)
            {
                return new PackIndicatorsList(result);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Like GetRefundingRate, returns the native RefundRate directly with no zero test; the two
        /// differ only in which native function they call.
        /// </summary>
        public RefundRate SearchRefundingRateByIndicationId(int packId, int indicationId)
        {
            RefundRate result;
            result = PackService_searchRefundingRateByIndicationId(vapi, packId, indicationId);
            return result;
        }
    }
}
