/*
 * Lists food interaction comment pairs for a product id. It uses the handle set by GetInstance and
 * returns null when the native call yields 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class FoodInteractionService : AbstractDalverexService<FoodInteractionService>
    {
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int FoodInteractionService_searchByProductId(int vapi, int productId);

        internal override FoodInteractionService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// The nonzero integer from the native call is handed to FoodInteractionCommentCoupleList
        /// unchanged. Null means the native side returned 0.
        /// </summary>
        public FoodInteractionCommentCoupleList SearchByProductId(int productId)
        {
            var p = FoodInteractionService_searchByProductId(vapi, productId);
            if (p != 0)
            {
                return new FoodInteractionCommentCoupleList(p);
            }
            return null;
        }
    }
}
