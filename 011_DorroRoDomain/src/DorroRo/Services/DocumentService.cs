/*
 * Fetches a Document for a product id through dorroro.dll, using the handle set by GetInstance. A
 * native result of 0 is returned as null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class DocumentService : AbstractDalverexService<DocumentService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int DocumentService_getMonoForProductId(int vapi, int productId);

        internal override DocumentService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Returns one Document per product id, or null when the native side returns 0. Callers
        /// must handle the null.
        /// </summary>
        public Document GetMonoForProductId(int productId)
        {
            var p = DocumentService_getMonoForProductId(vapi, productId);
            if (p != 0)
            {
                return new Document(p);
            }
            return null;
        }
    }
}
