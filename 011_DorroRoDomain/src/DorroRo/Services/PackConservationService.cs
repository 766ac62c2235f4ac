/*
 * Wraps the native pack-conservation search: GetInstance stores the handle it is given and returns
 * the same service object, and SearchByPackId passes that handle with a pack id to dorroro.dll.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class PackConservationService : AbstractDalverexService<PackConservationService>
    {
        private int vapi;

        #region PackConservationService_ methods

        [DllImport("dorroro.dll")]
        private static extern int PackConservationService_searchByPackId(int vapi, int packId);

        #endregion

        internal override PackConservationService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        public PackConservationList SearchByPackId(int packId)
        {
            int ptr = PackConservationService_searchByPackId(vapi, packId);
            // A zero result gives callers null rather than an empty list; until GetInstance runs,
            // vapi keeps its default of zero.
            if (ptr != 0)
            {
                return new PackConservationList(ptr);
            }
            else return null;
        }
    }
}
