/*
 * Lists generic groups for a product id through dorroro.dll, using the handle stored by
 * GetInstance. A native result of 0 becomes null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class GenericGroupService : AbstractDalverexService<GenericGroupService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int GenericGroupService_searchByProductId(int vapi, int productId);

        internal override GenericGroupService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Wraps a nonzero result in ProductGenericGroupList. Callers must check for null before
        /// use.
        /// </summary>
        public ProductGenericGroupList SearchByProductId(int productId)
        {
            var p = GenericGroupService_searchByProductId(vapi, productId);
            if (p != 0)
            {
                return new ProductGenericGroupList(p);
            }
            return null;
        }
    }
}
