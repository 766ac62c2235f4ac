/*
 * Exposes native allergy lookups and allergy alert checks through dorroro.dll. Every public method
 * passes the vapi handle set by GetInstance, plus its own arguments, and wraps the returned handle
 * in the matching domain type: an Allergy, an AllergyList, a paged result or one of several couple
 * types. It returns null when the handle is zero. The alert methods take two id collections, copy
 * each into an int array and send each array with its own length. GetInstance changes and returns
 * the same object, so it must run before any lookup, and its most recent call decides which handle
 * is used.
 */
namespace DorroRo.Services
{
    using System.Runtime.InteropServices;

    public class AllergyService : AbstractDalverexService<AllergyService>
    {
        /// <summary>
        /// Zero until GetInstance assigns it, and shared by every method of this instance.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Each id array is followed by its element count, since a plain int array carries no
        /// length across the native boundary.
        /// </summary>
        [DllImport("dorroro.dll")] private static extern int AllergyService_getAlertsOnAllergiesClass(int vapi, int[] productIds, int nproductIds, int[] allergyIds, int nallergyIds);
        [DllImport("dorroro.dll")] private static extern int AllergyService_getAlertsOnAllergiesMolecules(int vapi, int[] productIds, int nproductIds, int[] moleculeIds, int nmoleculeIds);
        [DllImport("dorroro.dll")] private static extern int AllergyService_getAlertsOnCommonNameGroupActivePrincipleAllergiesClass(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, int[] allergyIds, int nallergyIds);
        [DllImport("dorroro.dll")] private static extern int AllergyService_getAlertsOnCommonNameGroupActivePrincipleAllergiesMolecules(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, int[] moleculeIds, int nmoleculeIds);
        [DllImport("dorroro.dll")] private static extern int AllergyService_getAllAllergies(int vapi, int pageNumber, int pageSize);
        [DllImport("dorroro.dll")] private static extern int AllergyService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);
        [DllImport("dorroro.dll")] private static extern int AllergyService_searchById(int vapi, int allergyId);
        [DllImport("dorroro.dll")] private static extern int AllergyService_searchByMoleculeId(int vapi, int moleculeId);
        [DllImport("dorroro.dll")] private static extern int AllergyService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)]string name);
        [DllImport("dorroro.dll")] private static extern int AllergyService_searchByProductId(int vapi, int productId);
        [DllImport("dorroro.dll")] private static extern int AllergyService_searchCommonNameGroupAllergyClassAlerts(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, int[] allergyIds, int nallergyIds);
        [DllImport("dorroro.dll")] private static extern int AllergyService_searchCommonNameGroupAllergyMoleculeAlerts(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, int[] moleculeIds, int nmoleculeIds);
        [DllImport("dorroro.dll")] private static extern int AllergyService_searchLinkedAllergyByAllergyId(int vapi, int allergyId);

        internal override AllergyService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }
        /// <summary>
        /// Both collections are enumerated once, in argument order, before the native call. Passing
        /// null for either makes the List constructor throw ArgumentNullException before anything
        /// reaches native code.
        /// </summary>
        public DorroRo.Domain.ProductAllergyCoupleList GetAlertsOnAllergiesClass(System.Collections.Generic.IEnumerable<int> productIds, System.Collections.Generic.IEnumerable<int> allergyIds)
        {
            var pointer = 0;
            var arr0 = new System.Collections.Generic.List<int>(productIds).ToArray();
            var arr1 = new System.Collections.Generic.List<int>(allergyIds).ToArray();
            // Example: productIds {10, 20, 30} and allergyIds {5} go across as an arr0 of length 3
            // and an arr1 of length 1, so the call receives counts 3 and 1.
            pointer = AllergyService_getAlertsOnAllergiesClass(vapi, arr0, arr0.Length, arr1, arr1.Length);
            if(pointer!=0)
            {
                return new DorroRo.Domain.ProductAllergyCoupleList(pointer);
            }
            return null;
        }
        /// <summary>
        /// Has the same shape as GetAlertsOnAllergiesClass, but the second collection holds
        /// molecule ids and the result is a ProductMoleculeCoupleList.
        /// </summary>
        public DorroRo.Domain.ProductMoleculeCoupleList GetAlertsOnAllergiesMolecules(System.Collections.Generic.IEnumerable<int> productIds, System.Collections.Generic.IEnumerable<int> moleculeIds)
        {
            var pointer = 0;
            var arr0 = new System.Collections.Generic.List<int>(productIds).ToArray();
            var arr1 = new System.Collections.Generic.List<int>(moleculeIds).ToArray();
            pointer = AllergyService_getAlertsOnAllergiesMolecules(vapi, arr0, arr0.Length, arr1, arr1.Length);
            if(pointer!=0)
            {
                return new DorroRo.Domain.ProductMoleculeCoupleList(pointer);
            }
            return null;
        }
        /// <summary>
        /// Uses common name group ids in place of product ids as the first collection. Allergy ids
        /// stay second, and the result is a CommonNameGroupAllergyCoupleList.
        /// </summary>
        public DorroRo.Domain.CommonNameGroupAllergyCoupleList GetAlertsOnCommonNameGroupActivePrincipleAllergiesClass(System.Collections.Generic.IEnumerable<int> commonNameGroupIds, System.Collections.Generic.IEnumerable<int> allergyIds)
        {
            var pointer = 0;
            var arr0 = new System.Collections.Generic.List<int>(commonNameGroupIds).ToArray();
            var arr1 = new System.Collections.Generic.List<int>(allergyIds).ToArray();
            pointer = AllergyService_getAlertsOnCommonNameGroupActivePrincipleAllergiesClass(vapi, arr0, arr0.Length, arr1, arr1.Length);
            if(pointer!=0)
            {
                return new DorroRo.Domain.CommonNameGroupAllergyCoupleList(pointer);
            }
            return null;
        }
        /// <summary>
        /// Pairs common name group ids with molecule ids. An empty collection on either side is
        /// still sent, as a zero-length array with count 0.
        /// </summary>
        public DorroRo.Domain.CommonNameGroupMoleculeCoupleList GetAlertsOnCommonNameGroupActivePrincipleAllergiesMolecules(System.Collections.Generic.IEnumerable<int> commonNameGroupIds, System.Collections.Generic.IEnumerable<int> moleculeIds)
        {
            var pointer = 0;
            var arr0 = new System.Collections.Generic.List<int>(commonNameGroupIds).ToArray();
            var arr1 = new System.Collections.Generic.List<int>(moleculeIds).ToArray();
            pointer = AllergyService_getAlertsOnCommonNameGroupActivePrincipleAllergiesMolecules(vapi, arr0, arr0.Length, arr1, arr1.Length);
            if(pointer!=0)
            {
                return new DorroRo.Domain.CommonNameGroupMoleculeCoupleList(pointer);
            }
            return null;
        }
        /// <summary>
        /// The page values pass through unchanged, so their meaning and valid range are set by the
        /// native function; the result is wrapped as a PagedResultAllergy.
        /// </summary>
        public DorroRo.Domain.PagedResultAllergy GetAllAllergies(int pageNumber, int pageSize)
        {
            var pointer = AllergyService_getAllAllergies(vapi, pageNumber, pageSize);
            if(pointer!=0)
            {
                return new DorroRo.Domain.PagedResultAllergy(pointer);
            }
            return null;
        }
        /// <summary>
        /// Returns a CommonNameGroupAllergyList for one group id, whereas SearchByProductId and
        /// SearchByMoleculeId return plain AllergyLists.
        /// </summary>
        public DorroRo.Domain.CommonNameGroupAllergyList SearchByCommonNameGroupId(int commonNameGroupId)
        {
            var pointer = AllergyService_searchByCommonNameGroupId(vapi, commonNameGroupId);
            if(pointer!=0)
            {
                return new DorroRo.Domain.CommonNameGroupAllergyList(pointer);
            }
            return null;
        }
        /// <summary>
        /// This is the only lookup here that returns a single Allergy; a zero handle from native
        /// code becomes null.
        /// </summary>
        public DorroRo.Domain.Allergy SearchById(int allergyId)
        {
            var pointer = AllergyService_searchById(vapi, allergyId);
            if(pointer!=0)
            {
                return new DorroRo.Domain.Allergy(pointer);
            }
            return null;
        }
        public DorroRo.Domain.AllergyList SearchByMoleculeId(int moleculeId)
        {
            var pointer = AllergyService_searchByMoleculeId(vapi, moleculeId);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AllergyList(pointer);
            }
            return null;
        }
        /// <summary>
        /// The name is marshalled as an ANSI C string, and a null name is passed as a null pointer.
        /// </summary>
        public DorroRo.Domain.AllergyList SearchByName(string name)
        {
            var pointer = AllergyService_searchByName(vapi, name);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AllergyList(pointer);
            }
            return null;
        }
        public DorroRo.Domain.AllergyList SearchByProductId(int productId)
        {
            var pointer = AllergyService_searchByProductId(vapi, productId);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AllergyList(pointer);
            }
            return null;
        }
        /// <summary>
        /// Takes the same inputs as GetAlertsOnCommonNameGroupActivePrincipleAllergiesClass, but
        /// calls a different export and wraps the result as CommonNameGroupAllergyCouples instead
        /// of a couple list.
        /// </summary>
        public DorroRo.Domain.CommonNameGroupAllergyCouples SearchCommonNameGroupAllergyClassAlerts(System.Collections.Generic.IEnumerable<int> commonNameGroupIds, System.Collections.Generic.IEnumerable<int> allergyIds)
        {
            var pointer = 0;
            var arr0 = new System.Collections.Generic.List<int>(commonNameGroupIds).ToArray();
            var arr1 = new System.Collections.Generic.List<int>(allergyIds).ToArray();
            // arr0 and arr1 are both built before this call, and each length is read from its own
            // array, so the two collections need not be the same size.
            pointer = AllergyService_searchCommonNameGroupAllergyClassAlerts(vapi, arr0, arr0.Length, arr1, arr1.Length);
            if(pointer!=0)
            {
                return new DorroRo.Domain.CommonNameGroupAllergyCouples(pointer);
            }
            return null;
        }
        /// <summary>
        /// The molecule-id counterpart of SearchCommonNameGroupAllergyClassAlerts, returning
        /// CommonNameGroupMoleculeCouples.
        /// </summary>
        public DorroRo.Domain.CommonNameGroupMoleculeCouples SearchCommonNameGroupAllergyMoleculeAlerts(System.Collections.Generic.IEnumerable<int> commonNameGroupIds, System.Collections.Generic.IEnumerable<int> moleculeIds)
        {
            var pointer = 0;
            var arr0 = new System.Collections.Generic.List<int>(commonNameGroupIds).ToArray();
            var arr1 = new System.Collections.Generic.List<int>(moleculeIds).ToArray();
            pointer = AllergyService_searchCommonNameGroupAllergyMoleculeAlerts(vapi, arr0, arr0.Length, arr1, arr1.Length);
            if(pointer!=0)
            {
                return new DorroRo.Domain.CommonNameGroupMoleculeCouples(pointer);
            }
            return null;
        }
        /// <summary>
        /// Takes one allergy id and returns the AllergyList the native export reports for it, or
        /// null on a zero handle.
        /// </summary>
        public DorroRo.Domain.AllergyList SearchLinkedAllergyByAllergyId(int allergyId)
        {
            var pointer = AllergyService_searchLinkedAllergyByAllergyId(vapi, allergyId);
            if(pointer!=0)
            {
                return new DorroRo.Domain.AllergyList(pointer);
            }
            return null;
        }
    }
}
