/*
 * Holds a native interaction query result and exposes two lists from it: the interaction couples
 * found and a product list read through the UnkownProductInteractionList call. Dispose or the
 * finalizer releases the native result.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class InteractionResult : DalverexBean
	{
		[DllImport("dorroro.dll")]
        internal static extern int InteractionResult_getInteractionCoupleList(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int InteractionResult_getUnkownProductInteractionList(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void InteractionResult_release(int list);

		internal InteractionResult(int pointer)
			: base(pointer)
		{
			// nothing more
		}

		/// <summary>
		/// Releases only when Dispose has not already set the handle to 0.
		/// </summary>
		~InteractionResult()
		{
			if(_pointer != 0)
			{
				InteractionResult_release(_pointer);
			}
		}

		public void Dispose()
		{
			InteractionResult_release(_pointer);
			_pointer = 0;
		}

		public InteractionCoupleList InteractionCoupleList
		{
			get
			{
				// Unlike the single-object getters, this wraps whatever handle the native call
				// returns, zero included, and builds a new list on each read.
				return new InteractionCoupleList(InteractionResult_getInteractionCoupleList(_pointer));
			}
		}

		public ProductList UnkownProductInteractionList
		{
			get
			{
				// Same unchecked wrapping, into a new ProductList on every read.
				return new ProductList(InteractionResult_getUnkownProductInteractionList(_pointer));
			}
		}
	}
}
