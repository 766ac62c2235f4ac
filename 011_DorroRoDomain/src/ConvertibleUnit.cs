/*
 * Wraps a native posology unit entry with its rank, its conversion rate, a list of type strings
 * and a reference flag, each fetched from dorroro.dll on demand through the stored handle. Rate
 * and Unit map a zero handle to null, while TypeList wraps whatever handle it gets. The list class
 * gives the base its native item, count and release functions and wraps items through GetInstance.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ConvertibleUnit : DalverexBean
	{
		[DllImport ("dorroro.dll")]
		internal static extern int ConvertibleUnit_getRank(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern int ConvertibleUnit_getRate(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern int ConvertibleUnit_getTypeList(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern int ConvertibleUnit_getUnit(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern char ConvertibleUnit_isReference(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern void ConvertibleUnit_release(int list);

		internal ConvertibleUnit(int pointer) : base(pointer) {}

		~ConvertibleUnit()
		{
			if (this._pointer != 0)
			{
				ConvertibleUnit_release(this._pointer);
			}
		}

		public void Dispose()
		{
			ConvertibleUnit_release(this._pointer);
			// Zeroing the handle makes the finalizer skip a second release.
			this._pointer = 0;
		}

		public int Rank

		{
			get
			{
				return ConvertibleUnit_getRank(this._pointer);
			}
		}

		public ConversionRate Rate

		{
			get
			{
				// Each read returns a new ConversionRate for the handle, or null when the native
				// side returns zero.
				var p = ConvertibleUnit_getRate(this._pointer);
				if (p != 0)
				{
					return new ConversionRate(p);
				}
				return null;
			}
		}

		public StringList TypeList

		{
			get
			{
				// Unlike Rate and Unit there is no zero check here, so a StringList is built even
				// for a zero handle.
				return new StringList(ConvertibleUnit_getTypeList(this._pointer));
			}
		}

		public PosologyUnit Unit

		{
			get
			{
				var p = ConvertibleUnit_getUnit(this._pointer);
				if (p != 0)
				{
					return new PosologyUnit(p);
				}
				return null;
			}
		}

		public bool Reference

		{
			get
			{
				// The native flag comes back as a char, and any nonzero value reads as true, so 1
				// gives true and 0 gives false.
				return ConvertibleUnit_isReference(this._pointer) > 0;
			}
		}
	}

	public class ConvertibleUnitList : AbstractDalverexList<ConvertibleUnit>
	{
		[DllImport ("dorroro.dll")]
		internal static extern int ConvertibleUnitList_getItem(int list, int index);

		[DllImport ("dorroro.dll")]
		internal static extern int ConvertibleUnitList_getCount(int list);

		[DllImport ("dorroro.dll")]
		internal static extern void ConvertibleUnitList_release(int list);

		internal ConvertibleUnitList(int pointer) : base(pointer, ConvertibleUnitList_getItem, ConvertibleUnitList_getCount, ConvertibleUnitList_release) {}

		internal override ConvertibleUnit GetInstance(int value)
		{
			return new ConvertibleUnit(value);
		}
	}
}
