/*
 * Wraps a native record tying a contra-indication to a ContraIndicationType, an Epp value and a
 * common-name group id, with every property a direct dorroro.dll read on the stored handle. Only
 * ContraIndication is a handle that can be zero and so map to null, while the id, the Epp and the
 * type come back as plain values. The list class supplies its native item, count and release
 * functions to the base and wraps items through GetInstance.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ContraIndicationTypeEppTuple : DalverexBean
	{
		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeEppTuple_getCommonNameGroupId(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeEppTuple_getContraIndication(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern Epp ContraIndicationTypeEppTuple_getEpp(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern ContraIndicationType ContraIndicationTypeEppTuple_getType(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern void ContraIndicationTypeEppTuple_release(int list);

		internal ContraIndicationTypeEppTuple(int pointer) : base(pointer) {}

		~ContraIndicationTypeEppTuple()
		{
			if (this._pointer != 0)
			{
				ContraIndicationTypeEppTuple_release(this._pointer);
			}
		}

		public void Dispose()
		{
			ContraIndicationTypeEppTuple_release(this._pointer);
			// Zeroing here keeps the finalizer, which skips a zero handle, from releasing it
			// again.
			this._pointer = 0;
		}

		public int CommonNameGroupId

		{
			get
			{
				// The id is returned exactly as the native side gives it, and no value here marks
				// a missing group.
				return ContraIndicationTypeEppTuple_getCommonNameGroupId(this._pointer);
			}
		}

		public ContraIndication ContraIndication

		{
			get
			{
				var p = ContraIndicationTypeEppTuple_getContraIndication(this._pointer);
				if (p != 0)
				{
					return new ContraIndication(p);
				}
				return null;
			}
		}

		public Epp Epp

		{
			get
			{
				// Epp is marshalled by value from the native return, so no wrapper or null check
				// is involved.
				return ContraIndicationTypeEppTuple_getEpp(this._pointer);
			}
		}

		public ContraIndicationType Type

		{
			get
			{
				return ContraIndicationTypeEppTuple_getType(this._pointer);
			}
		}
	}

	public class ContraIndicationTypeEppTupleList : AbstractDalverexList<ContraIndicationTypeEppTuple>
	{
		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeEppTupleList_getItem(int list, int index);

		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeEppTupleList_getCount(int list);

		[DllImport ("dorroro.dll")]
		internal static extern void ContraIndicationTypeEppTupleList_release(int list);

		internal ContraIndicationTypeEppTupleList(int pointer) : base(pointer, ContraIndicationTypeEppTupleList_getItem, ContraIndicationTypeEppTupleList_getCount, ContraIndicationTypeEppTupleList_release) {}

		/// <summary>
		/// Builds one tuple for each item handle the list base asks for.
		/// </summary>
		internal override ContraIndicationTypeEppTuple GetInstance(int value)
		{
			return new ContraIndicationTypeEppTuple(value);
		}
	}
}
