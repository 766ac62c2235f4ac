/*
 * Wraps a native pairing of one item with its composition list. Compositions wraps the returned
 * handle in a new CompositionList without checking for zero, while Item returns null for a zero
 * handle. Dispose or the finalizer releases the native pairing.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ItemCompositionsCouple : DalverexBean
	{
		[DllImport("dorroro.dll")]
        internal static extern int ItemCompositionsCouple_getCompositions(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ItemCompositionsCouple_getItem(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ItemCompositionsCouple_release(int list);

		internal ItemCompositionsCouple(int pointer)
			: base(pointer)
		{
			// nothing more
		}

		/// <summary>
		/// Release is skipped once Dispose has zeroed the handle.
		/// </summary>
		~ItemCompositionsCouple()
		{
			if(_pointer != 0)
			{
				ItemCompositionsCouple_release(_pointer);
			}
		}

		public void Dispose()
		{
			ItemCompositionsCouple_release(_pointer);
			_pointer = 0;
		}

		public CompositionList Compositions
		{
			get
			{
				// Builds a new CompositionList on each read, even when the handle is 0.
				return new CompositionList(ItemCompositionsCouple_getCompositions(_pointer));
			}
		}

		public Item Item
		{
			get
			{
				// Zero means no item and gives null.
				int p = ItemCompositionsCouple_getItem(_pointer);
				if(p != 0)
				{
					return new Item(p);
				}
				else
				{
					return null;
				}
			}
		}
	}
}
