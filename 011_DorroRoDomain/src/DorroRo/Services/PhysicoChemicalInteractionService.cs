/*
 * Fetches physico-chemical interaction comment pairs for a product id, using the handle set by
 * GetInstance. A native result of 0 becomes null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class PhysicoChemicalInteractionService : AbstractDalverexService<PhysicoChemicalInteractionService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int PhysicoChemicalInteractionService_searchCommentByProductId(int vapi, int productId);

        internal override PhysicoChemicalInteractionService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Wraps a nonzero native result in PhysicoChemicalInteractionCommentCoupleList. Callers
        /// must handle the null returned for 0 before they enumerate the list.
        /// </summary>
        public PhysicoChemicalInteractionCommentCoupleList SearchCommentByProductId(int productId)
        {
            var p = PhysicoChemicalInteractionService_searchCommentByProductId(vapi, productId);
            if (p != 0)
            {
                return new PhysicoChemicalInteractionCommentCoupleList(p);
            }
            return null;
        }
    }
}
