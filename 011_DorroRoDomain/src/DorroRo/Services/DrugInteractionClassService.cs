/*
 * Lists drug interaction classes for a product id via a native call that uses the handle stored by
 * GetInstance. A zero result gives null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class DrugInteractionClassService : AbstractDalverexService<DrugInteractionClassService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int DrugInteractionClassService_searchByProductId(int vapi, int productId);

        internal override DrugInteractionClassService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// The integer result is handed to DrugInteractionClassList as is. A null return means the
        /// native call returned 0, not that the list is empty.
        /// </summary>
        public DrugInteractionClassList SearchByProductId(int productId)
        {
            var p = DrugInteractionClassService_searchByProductId(vapi, productId);
            if (p != 0)
            {
                return new DrugInteractionClassList(p);
            }
            return null;
        }
    }
}
