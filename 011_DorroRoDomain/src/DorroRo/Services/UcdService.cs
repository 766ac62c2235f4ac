/*
 * Resolves Ucd entries by id, pack id or product id, and fetches posology units and item
 * concentrations for a batch of Ucd ids. Each method sends the handle stored by GetInstance. A
 * native result of 0 becomes null, and a nonzero one is wrapped in Ucd, UcdList or
 * UcdPosologyUnitsAndItemsConcentrationsList.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class UcdService : AbstractDalverexService<UcdService>
    {
        /// <summary>
        /// Stored by GetInstance, which has to run before any lookup.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int UcdService_getUcdsPosologyUnitsAndItemsConcentrationsByUcdIds(int vapi, int[] ucdIds, int nucdIds);

        [DllImport("dorroro.dll")]
        private static extern int UcdService_searchById(int vapi, int ucdId);

        [DllImport("dorroro.dll")]
        private static extern int UcdService_searchByPackId(int vapi, int packId);

        [DllImport("dorroro.dll")]
        private static extern int UcdService_searchByProductId(int vapi, int productId);

        internal override UcdService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// The ids are copied to an array and sent with their count. A null sequence throws
        /// ArgumentNullException before the native call, and an empty one sends a count of 0.
        /// </summary>
        public UcdPosologyUnitsAndItemsConcentrationsList GetUcdsPosologyUnitsAndItemsConcentrationsByUcdIds(IEnumerable<int> ucdIds)
        {
            var __ucdIds = new List<int>(ucdIds).ToArray();
            var p = UcdService_getUcdsPosologyUnitsAndItemsConcentrationsByUcdIds(vapi, __ucdIds, __ucdIds.Length);
            if (p != 0)
            {
                return new UcdPosologyUnitsAndItemsConcentrationsList(p);
            }
            return null;
        }

        /// <summary>
        /// Returns a single Ucd, or null when the native call gives 0.
        /// </summary>
        public Ucd SearchById(int ucdId)
        {
            var p = UcdService_searchById(vapi, ucdId);
            if (p != 0)
            {
                return new Ucd(p);
            }
            return null;
        }

        /// <summary>
        /// A pack resolves to one Ucd here, while a product resolves to a UcdList.
        /// </summary>
        public Ucd SearchByPackId(int packId)
        {
            var p = UcdService_searchByPackId(vapi, packId);
            if (p != 0)
            {
                return new Ucd(p);
            }
            return null;
        }

        /// <summary>
        /// Returns a list because a product id can map to several Ucd entries.
        /// </summary>
        public UcdList SearchByProductId(int productId)
        {
            var p = UcdService_searchByProductId(vapi, productId);
            if (p != 0)
            {
                return new UcdList(p);
            }
            return null;
        }
    }
}
