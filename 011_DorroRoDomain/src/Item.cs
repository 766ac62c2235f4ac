/*
 * Wraps one native item record and reads its full name, id, name, posology unit and quantity from
 * the native library on each property access. Strings are copied from ANSI text, and the posology
 * unit comes back as a new wrapper or as null for a zero handle. Dispose releases the record and
 * zeroes the handle; otherwise the finalizer releases it.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class Item : DalverexBean
	{
		[DllImport("dorroro.dll")]
        internal static extern IntPtr Item_getFullName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Item_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Item_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Item_getPosologyUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern float Item_getQuantity(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Item_release(int list);

		internal Item(int pointer)
			: base(pointer)
		{
			// nothing more
		}

		/// <summary>
		/// The zero check prevents a second release after Dispose.
		/// </summary>
		~Item()
		{
			if(_pointer != 0)
			{
				Item_release(_pointer);
			}
		}

		public void Dispose()
		{
			Item_release(_pointer);
			_pointer = 0;
		}

		public String FullName
		{
			get
			{
				// Copies the native ANSI text into a managed string; a zero pointer yields null.
				return Marshal.PtrToStringAnsi(Item_getFullName(_pointer));
			}
		}

		public Int32 Id
		{
			get
			{
				return Item_getId(_pointer);
			}
		}

		public String Name
		{
			get
			{
				return Marshal.PtrToStringAnsi(Item_getName(_pointer));
			}
		}

		public PosologyUnit PosologyUnit
		{
			get
			{
				// A zero handle means no unit and returns null; otherwise a new PosologyUnit is
				// built on every read.
				int p = Item_getPosologyUnit(_pointer);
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

		public Single Quantity
		{
			get
			{
				// The native side returns a float, exposed as Single.
				return Item_getQuantity(_pointer);
			}
		}
	}
}
