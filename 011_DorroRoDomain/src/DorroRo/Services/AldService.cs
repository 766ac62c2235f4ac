/*
 * Exposes native lookups of Ald records. Each public method passes the stored vapi handle and its
 * arguments to a dorroro.dll export, then wraps the returned handle in an AldList, a single Ald or
 * a ProductAldAtcListCoupleList. A zero result handle always comes back as null. GetInstance must
 * run before any search, since it sets the vapi used by every call. It returns the same object, so
 * a later GetInstance call replaces the handle for every caller holding that object.
 */
namespace DorroRo.Services
{
    using System.Runtime.InteropServices;

    public class AldService : AbstractDalverexService<AldService>
    {
        /// <summary>
        /// Defaults to zero until GetInstance assigns it; every export below receives it as its
        /// first argument.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")] private static extern int AldService_getAllAlds(int vapi);
        [DllImport("dorroro.dll")] private static extern int AldService_getChildren(int vapi, int aldId);
        [DllImport("dorroro.dll")] private static extern int AldService_searchByCim10Id(int vapi, int cim10Id);
        /// <summary>
        /// The codes cross the boundary as an array of pointers to ANSI strings, and the element
        /// count is passed separately in ncodes.
        /// </summary>
        [DllImport("dorroro.dll")] private static extern int AldService_searchByCodes(int vapi, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)]string[] codes, int ncodes);
        [DllImport("dorroro.dll")] private static extern int AldService_searchByCommonNameGroupId(int vapi, int cngId);
        [DllImport("dorroro.dll")] private static extern int AldService_searchById(int vapi, int aldId);
        [DllImport("dorroro.dll")] private static extern int AldService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)]string name);
        [DllImport("dorroro.dll")] private static extern int AldService_searchByPackId(int vapi, int packId);
        [DllImport("dorroro.dll")] private static extern int AldService_searchByProductId(int vapi, int productId);
        [DllImport("dorroro.dll")] private static extern int AldService_searchByProductIds(int vapi, int[] productIds, int nproductIds);

        internal override AldService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }
        public DorroRo.Domain.AldList GetAllAlds()
        {
            var pointer = AldService_getAllAlds(vapi);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AldList(pointer);
            }
            return null;
        }
        public DorroRo.Domain.AldList GetChildren(int aldId)
        {
            var pointer = AldService_getChildren(vapi, aldId);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AldList(pointer);
            }
            return null;
        }
        public DorroRo.Domain.AldList SearchByCim10Id(int cim10Id)
        {
            var pointer = AldService_searchByCim10Id(vapi, cim10Id);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AldList(pointer);
            }
            return null;
        }
        public DorroRo.Domain.AldList SearchByCodes(System.Collections.Generic.IEnumerable<string> codes)
        {
            var pointer = 0;
            // The enumerable is copied into an array once so its length can be sent with it. A
            // null codes argument makes the List constructor throw ArgumentNullException, and an
            // empty one sends a zero-length array with ncodes 0.
            var arr0 = new System.Collections.Generic.List<string>(codes).ToArray();
            // For example, codes {"A","B"} gives an arr0 of length 2, so ncodes is 2.
            pointer = AldService_searchByCodes(vapi, arr0, arr0.Length);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AldList(pointer);
            }
            return null;
        }
        public DorroRo.Domain.AldList SearchByCommonNameGroupId(int cngId)
        {
            var pointer = AldService_searchByCommonNameGroupId(vapi, cngId);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AldList(pointer);
            }
            return null;
        }
        /// <summary>
        /// Unlike the other searches, this returns a single Ald, or null when the native lookup
        /// returns a zero handle.
        /// </summary>
        public DorroRo.Domain.Ald SearchById(int aldId)
        {
            var pointer = AldService_searchById(vapi, aldId);
            if(pointer!=0)
            {
                return new DorroRo.Domain.Ald(pointer);
            }
            return null;
        }
        public DorroRo.Domain.AldList SearchByName(string name)
        {
            var pointer = AldService_searchByName(vapi, name);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AldList(pointer);
            }
            return null;
        }
        public DorroRo.Domain.AldList SearchByPackId(int packId)
        {
            var pointer = AldService_searchByPackId(vapi, packId);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AldList(pointer);
            }
            return null;
        }
        public DorroRo.Domain.AldList SearchByProductId(int productId)
        {
            var pointer = AldService_searchByProductId(vapi, productId);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AldList(pointer);
            }
            return null;
        }
        /// <summary>
        /// This is the only method here that returns a ProductAldAtcListCoupleList, and it takes
        /// many product ids in one call where SearchByProductId takes one.
        /// </summary>
        public DorroRo.Domain.ProductAldAtcListCoupleList SearchByProductIds(System.Collections.Generic.IEnumerable<int> productIds)
        {
            var pointer = 0;
            // Uses the same array copy as SearchByCodes, but the values are marshalled as a plain
            // int array. For example, three ids give nproductIds 3.
            var arr0 = new System.Collections.Generic.List<int>(productIds).ToArray();
            pointer = AldService_searchByProductIds(vapi, arr0, arr0.Length);
            if(pointer!=0)
            {
                return new DorroRo.Domain.ProductAldAtcListCoupleList(pointer);
            }
            return null;
        }
    }
}
