/*
 * Fetches surveillance comment pairs for a product id, using the handle set by GetInstance. The
 * result is null when the native call yields 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class SurveillanceService : AbstractDalverexService<SurveillanceService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int SurveillanceService_searchByProductId(int vapi, int productId);

        internal override SurveillanceService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// The nonzero native integer goes straight into SurveillanceCommentCoupleList. Null means
        /// the native side returned 0.
        /// </summary>
        public SurveillanceCommentCoupleList SearchByProductId(int productId)
        {
            var p = SurveillanceService_searchByProductId(vapi, productId);
            if (p != 0)
            {
                return new SurveillanceCommentCoupleList(p);
            }
            return null;
        }
    }
}
