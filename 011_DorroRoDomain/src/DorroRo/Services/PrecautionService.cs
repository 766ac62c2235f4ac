/*
 * Searches precautions for a set of product ids, filtered by patient values. The optional birth
 * date travels as a pointer so the native side can tell "no date" apart from a real one. The call
 * sends the handle stored by GetInstance and returns null for a native result of 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class PrecautionService : AbstractDalverexService<PrecautionService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int PrecautionService_searchByProductIdsAndEpp(int vapi, int[] productIds, int nproductIds, IntPtr dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender);

        internal override PrecautionService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Declared unsafe because it takes the address of a local variable.
        /// </summary>
        public unsafe ProductPrecautionEppList SearchByProductIdsAndEpp(IEnumerable<int> productIds, DateTime? dateOfBirth, int weight, Breastfeeding breastfeeding, int weeksOfAmenorrhoea, int creatinClearance, Gender gender)
        {
            var __productIds = new List<int>(productIds).ToArray();
            // Seconds since 1970-01-01 UTC. For example, 2000-01-01 gives 946684800. The 0 used
            // for a null date is never sent, because the pointer below is IntPtr.Zero in that
            // case.
            long __dateOfBirth = (dateOfBirth == null ? 0 : (long)((DateTime)dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds);
            // Points at the local __dateOfBirth on this method's stack, so the native side may
            // read it only during this call and must not keep the pointer.
            IntPtr ___dateOfBirth = (dateOfBirth == null ? IntPtr.Zero : new IntPtr(&__dateOfBirth));
            var p = PrecautionService_searchByProductIdsAndEpp(vapi, __productIds, __productIds.Length, ___dateOfBirth, weight, breastfeeding, weeksOfAmenorrhoea, creatinClearance, gender);
            if (p != 0)
            {
                return new ProductPrecautionEppList(p);
            }
            return null;
        }
    }
}
