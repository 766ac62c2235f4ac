/*
 * Wraps a native record of an item and the amount of it contained, with the quantity returned as a
 * double and the unit and item returned as new wrappers or null for zero handles. Each property
 * calls the native library anew. Dispose releases the record and zeroes the handle; the finalizer
 * releases it otherwise.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ItemContent : DalverexBean
	{
		[DllImport("dorroro.dll")]
        internal static extern double ItemContent_getContentQuantity(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ItemContent_getContentUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ItemContent_getItem(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ItemContent_release(int list);

		internal ItemContent(int pointer)
			: base(pointer)
		{
			// nothing more
		}

		/// <summary>
		/// The zero check prevents releasing again after Dispose.
		/// </summary>
		~ItemContent()
		{
			if(_pointer != 0)
			{
				ItemContent_release(_pointer);
			}
		}

		public void Dispose()
		{
			ItemContent_release(_pointer);
			_pointer = 0;
		}

		public Double ContentQuantity
		{
			get
			{
				// Returned as a double, unlike the float quantity of Item.
				return ItemContent_getContentQuantity(_pointer);
			}
		}

		public PosologyUnit ContentUnit
		{
			get
			{
				// A zero unit handle gives null; any other handle gives a new PosologyUnit on each
				// read.
				int p = ItemContent_getContentUnit(_pointer);
				if(p != 0)
				{
					return new PosologyUnit(p);
				}
				else
				{
					return null;
				}
			}
		}

		public Item Item
		{
			get
			{
				// Same zero-to-null wrapping, here into a new Item.
				int p = ItemContent_getItem(_pointer);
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
