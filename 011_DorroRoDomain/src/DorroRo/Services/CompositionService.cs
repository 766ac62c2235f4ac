using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    /// <summary>
    /// Native composition searches. Collections are copied into arrays and passed together with
    /// their length, because the native side receives only a bare pointer.
    /// </summary>
    public class CompositionService : AbstractDalverexService<CompositionService>
    {
        [DllImport("dorroro.dll")]
        private static extern int CompositionService_searchByCommonNameGroupIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds);

        [DllImport("dorroro.dll")]
        private static extern int CompositionService_searchCompositionsByProduct(int vapi, int productId, SubstanceType[] substanceTypes, int nsubstanceTypes);

        [DllImport("dorroro.dll")]
        private static extern int CompositionService_searchCompositionsByProductIdAndSubstanceType(int vapi, int productId, SubstanceType substanceType);

        [DllImport("dorroro.dll")]
        private static extern int CompositionService_searchCompositionsByUcdIdAndSubstanceTypes(int vapi, int ucdId, SubstanceType[] substanceTypes, int nsubstanceTypes);

        private int vapi;
        
        /// <summary>
        /// Rebinds this instance to the given handle. The same object is returned rather than a new
        /// one.
        /// </summary>
        internal override CompositionService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }
        
        /// <summary>
        /// Throws if the ids argument is null, because the List constructor rejects null. An empty
        /// sequence sends a zero-length array.
        /// </summary>
        public CommonNameGroupCompositionList SearchByCommonNameGroupIds(IEnumerable<int> commonNameGroupIds)
        {
            // The length passed next must match this copied array. For example, ids {4, 9} are
            // sent as an array of 2 with count 2.
            var ids = new List<int>(commonNameGroupIds).ToArray();
            var ptr = CompositionService_searchByCommonNameGroupIds(vapi, ids, ids.Length);
            return ptr == 0 ? null : new CommonNameGroupCompositionList(ptr);
        }
        /// <summary>
        /// Returns all simple and composite substances of the active product, and, if the substanceTypes parameter of the method in question is not null, only returns the substances of the corresponding types
        /// <p>The associated substance may not only be a molecule: excipients and specific allergens may also be included.</p>
        /// <p>If the product does not have any associated molecule or excipient, null is returned and, in case of error, "Error" attribute may be set to indicate so.</p>
        /// </summary>
        public ItemCompositionsCoupleList SearchCompositionsByProduct(int productId, IEnumerable<SubstanceType> substanceTypes)
        {
            // The List copy throws on null, so callers cannot pass null to mean "no filter" here
            // even though the summary mentions it.
            var types = new List<SubstanceType>(substanceTypes).ToArray();
            var ptr = CompositionService_searchCompositionsByProduct(vapi, productId, types, types.Length);
            return ptr == 0 ? null : new ItemCompositionsCoupleList(ptr);
        }

        /// <summary>
        /// <inheritdoc cref="SearchCompositionsByProduct(int, IEnumerable{SubstanceType})"/>
        /// Faced with the multiplication of analyzes, we created a method that allows to return the composition of a product according to the type of substance requested by the user.
        /// </summary>
        public ItemCompositionsCoupleList SearchCompositionsByProductIdAndSubstanceType(int productId, SubstanceType substanceType)
        {
            // Single-type variant that passes the enum by value, so no array or count is involved.
            var ptr = CompositionService_searchCompositionsByProductIdAndSubstanceType(vapi, productId, substanceType);
            return ptr == 0 ? null : new ItemCompositionsCoupleList(ptr);
        }

        /// <summary>
        /// <inheritdoc cref="SearchCompositionsByProduct(int, IEnumerable{SubstanceType})" />
        /// The result of this search can therefore only contain compositions with composition.substituent = null.
        /// </summary>
        public ItemCompositionsCoupleList SearchCompositionsByUcdIdAndSubstanceTypes(int ucdId, IEnumerable<SubstanceType> substanceTypes)
        {
            // Same copying as above. An empty sequence is sent as length 0, and the native side
            // decides what that means.
            var types = new List<SubstanceType>(substanceTypes).ToArray();
            var ptr = CompositionService_searchCompositionsByUcdIdAndSubstanceTypes(vapi, ucdId, types, types.Length);
            return ptr == 0 ? null : new ItemCompositionsCoupleList(ptr);
        }

    }
}
