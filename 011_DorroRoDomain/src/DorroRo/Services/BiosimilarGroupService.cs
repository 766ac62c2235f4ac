/*
 * Runs native BiosimilarGroup lookups, by group id or by product id, for the vapi handle set by
 * GetInstance. Each zero native result becomes null. A group-id hit is wrapped as a
 * BiosimilarGroup.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class BiosimilarGroupService : AbstractDalverexService<BiosimilarGroupService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int BiosimilarGroupService_searchById(int vapi, int biosimilarGroupId);
        [DllImport("dorroro.dll")]
        private static extern int BiosimilarGroupService_searchByProductId(int vapi, int productId);

        internal override BiosimilarGroupService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        public BiosimilarGroup SearchById(int biosimilarGroupId)
        {
            int biosimilarGroup = BiosimilarGroupService_searchById(vapi, biosimilarGroupId);
            return biosimilarGroup != 0 ? new BiosimilarGroup(biosimilarGroup) : null;
        }

        public BiosimilarGroupProductTypeCouple SearchByProductId(int productId)
        {
            int biosimilarGroupProductTypeCouple = BiosimilarGroupService_searchByProductId(vapi, productId);
            // A product lookup returns a couple of group and type, not a bare group. Read the
            // group from the couple's BiosimilarGroup property.
            return biosimilarGroupProductTypeCouple != 0 ? new BiosimilarGroupProductTypeCouple(biosimilarGroupProductTypeCouple) : null;
        }
    }
}
