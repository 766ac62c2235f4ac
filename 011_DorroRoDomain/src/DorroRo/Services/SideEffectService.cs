/*
 * Looks up side effects by id or name, and asks the native side to order drugs by how often a
 * given side effect occurs. Each method sends the handle set by GetInstance. A native result of 0
 * becomes null, and a nonzero one is wrapped in SideEffect, SideEffectList or
 * OrderedDrugsSideEffect.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class SideEffectService : AbstractDalverexService<SideEffectService>
    {
        /// <summary>
        /// Set by GetInstance and passed first to every native call.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int SideEffectService_searchById(int vapi, int sideEffectId);

        [DllImport("dorroro.dll")]
        private static extern int SideEffectService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport("dorroro.dll")]
        private static extern int SideEffectService_sortDrugsBySideEffectFrequency(int vapi, int[] drugIds, int ndrugIds, int[] patientIds, int npatientIds, int[] productIds, int nproductIds, int[] discardedProductIds, int ndiscardedProductIds, int sideEffectId);

        internal override SideEffectService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Returns one SideEffect, or null when the native call returns 0.
        /// </summary>
        public SideEffect SearchById(int sideEffectId)
        {
            var p = SideEffectService_searchById(vapi, sideEffectId);
            if (p != 0)
            {
                return new SideEffect(p);
            }
            return null;
        }

        public SideEffectList SearchByName(string name)
        {
            var p = SideEffectService_searchByName(vapi, name);
            if (p != 0)
            {
                return new SideEffectList(p);
            }
            return null;
        }

        /// <summary>
        /// Each sequence is copied to an array and its length sent with it, so an empty sequence
        /// sends count 0 while a null one throws ArgumentNullException before the native call. For
        /// example, drugIds {3, 8} arrives as a two-element array with ndrugIds 2.
        /// </summary>
        public OrderedDrugsSideEffect SortDrugsBySideEffectFrequency(IEnumerable<int> drugIds, IEnumerable<int> patientIds, IEnumerable<int> productIds, IEnumerable<int> discardedProductIds, int sideEffectId)
        {
            var __drugIds = new List<int>(drugIds).ToArray();
            var __patientIds = new List<int>(patientIds).ToArray();
            var __productIds = new List<int>(productIds).ToArray();
            var __discardedProductIds = new List<int>(discardedProductIds).ToArray();
            var p = SideEffectService_sortDrugsBySideEffectFrequency(vapi, __drugIds, __drugIds.Length, __patientIds, __patientIds.Length, __productIds, __productIds.Length, __discardedProductIds, __discardedProductIds.Length, sideEffectId);
            if (p != 0)
            {
                return new OrderedDrugsSideEffect(p);
            }
            return null;
        }
    }
}
