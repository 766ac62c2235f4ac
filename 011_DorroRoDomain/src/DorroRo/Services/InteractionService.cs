/*
 * Queries the native library for drug interactions by product ids, by common name group ids or by
 * a single interaction id, each through its own imported function. GetInstance stores the session
 * handle vapi in this object, and every query passes it as its first argument, so GetInstance must
 * run before any query; until then vapi holds 0. Id collections are copied into arrays and sent
 * with their length. A native result handle of zero becomes null, and any other handle is wrapped
 * in InteractionResult, InteractionCommonNameGroupResult or Interaction.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using DorroRo.Domain;

namespace DorroRo.Services
{
	public class InteractionService : AbstractDalverexService<InteractionService>
	{
		/// <summary>
		/// Every import takes the session handle first, each id list travels as an int array
		/// followed by its element count, and the severity enum is passed through unchanged.
		/// </summary>
		[DllImport("dorroro.dll")]
		private static extern int InteractionService_getInteractionCouplesForCommonNameGroupIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, InteractionSeverityType severity);

		[DllImport("dorroro.dll")]
		private static extern int InteractionService_getInteractionCouplesForOneProductId(int vapi, int productId, int[] productIds, int nproductIds, InteractionSeverityType severity);

		[DllImport("dorroro.dll")]
		private static extern int InteractionService_getInteractionCouplesForProductIds(int vapi, int[] productIds, int nproductIds, InteractionSeverityType severity);

		[DllImport("dorroro.dll")]
		private static extern int InteractionService_searchByInteractionId(int vapi, int interactionId);

		[DllImport("dorroro.dll")]
		private static extern int InteractionService_searchInteractionCouplesForCommonNameGroupId(int vapi, int commonNameGroupId, int[] commonNameGroupIds, int ncommonNameGroupIds, InteractionSeverityType severity);

		[DllImport("dorroro.dll")]
		private static extern int InteractionService_searchInteractionCouplesForCommonNameGroupIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, InteractionSeverityType severity);

		[DllImport("dorroro.dll")]
		private static extern int InteractionService_searchInteractionCouplesForProductId(int vapi, int productId, int[] productIds, int nproductIds, InteractionSeverityType severity);

		[DllImport("dorroro.dll")]
		private static extern int InteractionService_searchInteractionCouplesForProductIds(int vapi, int[] productIds, int nproductIds, InteractionSeverityType severity);

		/// <summary>
		/// Session handle shared by all queries on this object; only GetInstance sets it.
		/// </summary>
		private int vapi;
		/// <summary>
		/// Returns this same object rather than a new one, so every earlier reference to it also
		/// switches to the newly stored vapi.
		/// </summary>
		internal override InteractionService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}

		public InteractionCommonNameGroupResult GetInteractionCouplesForCommonNameGroupIds(IEnumerable<Int32> commonNameGroupIds, InteractionSeverityType severity)
		{
			// Copying into a List and then an array accepts any IEnumerable and enumerates it
			// once; a null collection makes AddRange throw before the native call, and an empty
			// one is sent as a zero-length array with count 0.
			List<Int32> pcommonNameGroupIds = new List<int>();
			pcommonNameGroupIds.AddRange(commonNameGroupIds);
			var rcommonNameGroupIds = pcommonNameGroupIds.ToArray();
			// For example, ids {4, 9} give the array [4, 9] and a count of 2.
			int p = InteractionService_getInteractionCouplesForCommonNameGroupIds(vapi, rcommonNameGroupIds, rcommonNameGroupIds.Length, severity);
			// Zero from the native side means no result, which reaches the caller as null rather
			// than as a wrapper around handle 0.
			if(p != 0)
			{
				return new InteractionCommonNameGroupResult(p);
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Sends one product id in its own argument ahead of the id array, and wraps a nonzero
		/// handle as a product-based InteractionResult.
		/// </summary>
		public InteractionResult GetInteractionCouplesForOneProductId(Int32 productId, IEnumerable<Int32> productIds, InteractionSeverityType severity)
		{
			List<Int32> pproductIds = new List<int>();
			pproductIds.AddRange(productIds);
			var rproductIds = pproductIds.ToArray();
			int p = InteractionService_getInteractionCouplesForOneProductId(vapi, productId, rproductIds, rproductIds.Length, severity);
			if(p != 0)
			{
				return new InteractionResult(p);
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Same array copy as above, but with no separate single id.
		/// </summary>
		public InteractionResult GetInteractionCouplesForProductIds(IEnumerable<Int32> productIds, InteractionSeverityType severity)
		{
			List<Int32> pproductIds = new List<int>();
			pproductIds.AddRange(productIds);
			var rproductIds = pproductIds.ToArray();
			int p = InteractionService_getInteractionCouplesForProductIds(vapi, rproductIds, rproductIds.Length, severity);
			if(p != 0)
			{
				return new InteractionResult(p);
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Looks up one interaction; no array is built, and a zero handle gives null.
		/// </summary>
		public Interaction SearchByInteractionId(Int32 interactionId)
		{
			int p = InteractionService_searchByInteractionId(vapi, interactionId);
			if(p != 0)
			{
				return new Interaction(p);
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Same copy and null-on-zero steps as the Get methods, but through the native search entry
		/// points, returning common name group results.
		/// </summary>
		public InteractionCommonNameGroupResult SearchInteractionCouplesForCommonNameGroupId(Int32 commonNameGroupId, IEnumerable<Int32> commonNameGroupIds, InteractionSeverityType severity)
		{
			List<Int32> pcommonNameGroupIds = new List<int>();
			pcommonNameGroupIds.AddRange(commonNameGroupIds);
			var rcommonNameGroupIds = pcommonNameGroupIds.ToArray();
			int p = InteractionService_searchInteractionCouplesForCommonNameGroupId(vapi, commonNameGroupId, rcommonNameGroupIds, rcommonNameGroupIds.Length, severity);
			if(p != 0)
			{
				return new InteractionCommonNameGroupResult(p);
			}
			else
			{
				return null;
			}
		}

		public InteractionCommonNameGroupResult SearchInteractionCouplesForCommonNameGroupIds(IEnumerable<Int32> commonNameGroupIds, InteractionSeverityType severity)
		{
			List<Int32> pcommonNameGroupIds = new List<int>();
			pcommonNameGroupIds.AddRange(commonNameGroupIds);
			var rcommonNameGroupIds = pcommonNameGroupIds.ToArray();
			int p = InteractionService_searchInteractionCouplesForCommonNameGroupIds(vapi, rcommonNameGroupIds, rcommonNameGroupIds.Length, severity);
			if(p != 0)
			{
				return new InteractionCommonNameGroupResult(p);
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Search counterpart of GetInteractionCouplesForOneProductId, with the single product id
		/// sent apart from the array.
		/// </summary>
		public InteractionResult SearchInteractionCouplesForProductId(Int32 productId, IEnumerable<Int32> productIds, InteractionSeverityType severity)
		{
			List<Int32> pproductIds = new List<int>();
			pproductIds.AddRange(productIds);
			var rproductIds = pproductIds.ToArray();
			int p = InteractionService_searchInteractionCouplesForProductId(vapi, productId, rproductIds, rproductIds.Length, severity);
			if(p != 0)
			{
				return new InteractionResult(p);
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Search counterpart of GetInteractionCouplesForProductIds.
		/// </summary>
		public InteractionResult SearchInteractionCouplesForProductIds(IEnumerable<Int32> productIds, InteractionSeverityType severity)
		{
			List<Int32> pproductIds = new List<int>();
			pproductIds.AddRange(productIds);
			var rproductIds = pproductIds.ToArray();
			int p = InteractionService_searchInteractionCouplesForProductIds(vapi, rproductIds, rproductIds.Length, severity);
			if(p != 0)
			{
				return new InteractionResult(p);
			}
			else
			{
				return null;
			}
		}
	}
}
