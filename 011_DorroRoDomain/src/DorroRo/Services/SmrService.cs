/*
 * Lists Smr entries for a product id through dorroro.dll, using the handle stored by GetInstance.
 * A native result of 0 becomes null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class SmrService : AbstractDalverexService<SmrService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int SmrService_searchByProductId(int vapi, int productId);

        internal override SmrService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Wraps a nonzero result in SmrList. Callers must check for null.
        /// </summary>
        public SmrList SearchByProductId(int productId)
        {
            var p = SmrService_searchByProductId(vapi, productId);
            if (p != 0)
            {
                return new SmrList(p);
            }
            return null;
        }
    }
}
