/*
 * Runs native Asmr searches by product id or SMR id, using the vapi handle stored by GetInstance.
 * A zero native result becomes null, and any other result is wrapped as an AsmrList.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;
using DorroRo.Internal;

namespace DorroRo.Services
{
    public class AsmrService : AbstractDalverexService<AsmrService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int AsmrService_searchByProductId(int vapi, int productId);
        [DllImport("dorroro.dll")]
        private static extern int AsmrService_searchBySmrId(int vapi, int smrId);

        internal override AsmrService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        public AsmrList SearchByProductId(int productId)
        {
            int list = AsmrService_searchByProductId(vapi, productId);
            // A zero list handle means no result, so callers get null, not an empty list.
            return list != 0 ? new AsmrList(list) : null;
        }

        public AsmrList SearchBySmrId(int smrId)
        {
            int list = AsmrService_searchBySmrId(vapi, smrId);
            return list != 0 ? new AsmrList(list) : null;
        }
    }
}
