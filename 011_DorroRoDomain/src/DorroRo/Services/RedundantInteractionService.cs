using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    /// <summary>
    /// <p>Ce service est dédiée à la recherche d'interactions redondantes</p> 
    /// <p>La liste des couples d'interactions peut être récupéré avec les méthodes :</p>
    /// <ul>
    /// 	<li><a href="#searchRedundantInteraction(Integer[])">searchRedundantInteraction()</a></li>
    /// 	<li><a href="#searchRedundantInteractionByCommonNameGroupIds(Integer[])">searchRedundantInteractionByCommonNameGroupIds()</a></li>
    /// 	<li><a href="#searchRedundantInteractionByProductIds(Integer[])">searchRedundantInteractionByProductIds()</a></li>
    /// </ul>
    /// </summary>
    public class RedundantInteractionService : AbstractDalverexService<RedundantInteractionService>
    {
        /// <summary>
        /// Native session handle set by GetInstance; every native call in this service passes it,
        /// so the service must not be used before GetInstance has run.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Returns a native list handle as an int, with zero meaning no result; the array is
        /// marshalled in and out, and SizeParamIndex tells the marshaller that the third argument
        /// carries the element count.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int RedundantInteractionService_searchRedundantInteraction(int vapi, [In, Out, MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.I4, SizeParamIndex = 2)]  int[] productIds, int nproductIds);

        /// <summary>
        /// Stores the handle and returns this same object, so each call rebinds the existing
        /// service to a new handle instead of creating a second service.
        /// </summary>
        internal override RedundantInteractionService GetInstance(int vapi)
        {
            this.vapi = vapi;

            return this;
        }
        /// <summary>
        ///  <p>
        /// 	Cette méthode retourne la liste complète des couples d'interactions qui peuvent être identifiées par un
        /// 	Identifiant de produit ou par nom commun.
        /// </p>
        /// <p>
        /// 	Technique :
        /// 	<code>GET /recommandations/interactions-redondantes?product_ids=1_1,2_2 </code>
        /// </p>
        /// </summary>
        /// <param name="productIds">
        /// 	(Valeur unique obligatoire) Identifiants des produits, correspondant à la formule
        /// 	[id_type:id], Exemple : product_ids=&quot;1_3,2_5,1_5,44_6&quot;
        /// 	<ul>
        /// 		<li>Avec id_type :
        /// 			<p>
        /// 				2: IdProduct
        /// 			</p>
        /// 			<p>
        /// 				1: Identifiant de principe actif produit
        /// 			</p>
        /// 		</li>
        /// 	</ul>
        /// </param>
        /// <returns>
        /// <ul>
        /// <li>Un objet Liste <code> RedundantInteractionCoupleList </code> contenant la liste des couples d'interactions</li>
        /// <li>L'exception <code>DalverexException</code> est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        /// </returns>
        public RedundantInteractionCoupleList SearchRedundantInteraction(IEnumerable<int> productIds)
        {
            // The sequence is copied into a List and then an array because the native call needs a
            // contiguous int buffer and its length; a null sequence throws here, and an empty one
            // passes a zero length.
            var l = new List<int>(productIds);
            var productIdsArray = l.ToArray();

            // The array length is passed explicitly, so the native side reads exactly as many ids
            // as were supplied, with no terminator.
            var pointer = RedundantInteractionService_searchRedundantInteraction(vapi, productIdsArray, productIdsArray.Length);

            // A zero handle means the native side produced no list, and the caller gets null
            // rather than an empty list wrapping a zero pointer.
            if (pointer != 0)
            {
                // The returned list owns the native handle from here on and is responsible for
                // releasing it.
                return new RedundantInteractionCoupleList(pointer);
            }

            return null;
        }

        /// <summary>
        /// Same calling contract as the product search: an int array plus its count, returning a
        /// list handle where zero means none.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int RedundantInteractionService_searchRedundantInteractionByCommonNameGroupIds(int vapi, [In, Out, MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.I4, SizeParamIndex = 2)]  int[] commonNameGroupIds, int ncommonNameGroupIds);

        /// <summary>
        ///  <p>
        /// 	Cette méthode retourne la liste complète des couples d'interactions qui peuvent être identifiées par un
        /// 	Identifiant de principe actif produit ou par nom commun.
        /// </p>
        /// <p>
        /// 	Technique :
        /// 	<code>GET /recommandations/interactions-redondantes?common_name_group_ids=12,13 </code>
        /// </p>
        /// </summary>
        /// <param name="commonNameGroupIds">
        /// 	(Valeur unique obligatoire) Identifiants des principes actifs produits (double dénomination)
        /// 	Exemple : common_name_group_ids=&quot;12,13&quot;
        /// </param>
        /// <returns>
        /// <ul>
        /// <li>Un objet Liste <code> RedundantInteractionCommonNameGroupCoupleList </code> contenant la liste des couples d'interactions</li>
        /// <li>L'exception <code>DalverexException</code> est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        /// </returns>
        public RedundantInteractionCommonNameGroupCoupleList SearchRedundantInteractionByCommonNameGroupIds(IEnumerable<int> commonNameGroupIds)
        {
            // Copied to an array for the native buffer; a null sequence throws before the native
            // call is reached.
            var l = new List<int>(commonNameGroupIds);
            var commonNameGroupIdsArray = l.ToArray();

            // The count comes from the copied array, so it always matches the buffer that is
            // passed.
            var pointer = RedundantInteractionService_searchRedundantInteractionByCommonNameGroupIds(vapi, commonNameGroupIdsArray, commonNameGroupIdsArray.Length);

            // Zero means nothing was returned and maps to null, as in the other searches.
            if (pointer != 0)
            {
                return new RedundantInteractionCommonNameGroupCoupleList(pointer);
            }

            return null;
        }

        /// <summary>
        /// Same signature as the first search but a different entry point; the two must not be
        /// swapped, since the arguments would be read the same way.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int RedundantInteractionService_searchRedundantInteractionByProductIds(int vapi, [In, Out, MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.I4, SizeParamIndex = 2)]  int[] productIds, int nproductIds);

        /// <summary>
        ///  <p>
        /// 	Cette méthode retourne la liste complète des couples d'interactions qui peuvent être identifiées par un
        /// 	Identifiant de produit ou par nom commun.
        /// </p>
        /// <p>
        /// 	Technique :
        /// 	<code>GET /recommandations/interactions-redondantes?product_ids=1,2 </code>
        /// </p>
        /// </summary>
        /// <param name="productIds">
        /// 	(Valeur unique obligatoire) Identifiants des produits
        /// 	Exemple : product_ids=&quot;1,2&quot;
        /// </param>
        /// <returns>
        /// <ul>
        /// <li>Un objet Liste <code> RedundantInteractionCoupleList </code> contenant la liste des couples d'interactions</li>
        /// <li>L'exception <code>DalverexException</code> est levée en cas de problème - voir le code d'erreur.</li>
        /// </ul>
        /// </returns>
        public RedundantInteractionCoupleList SearchRedundantInteractionByProductIds(IEnumerable<int> productIds)
        {
            // Materialised into an array once, so a lazy sequence is enumerated only a single
            // time.
            var l = new List<int>(productIds);
            var productIdsArray = l.ToArray();

            var pointer = RedundantInteractionService_searchRedundantInteractionByProductIds(vapi, productIdsArray, productIdsArray.Length);

            // Zero maps to null; any other value is wrapped as a list that takes ownership of the
            // handle.
            if (pointer != 0)
            {
                return new RedundantInteractionCoupleList(pointer);
            }

            return null;
        }



    }
}
