/*
 * Wraps a native record that links a contra-indication, a Cim10 entry and a ContraIndicationType,
 * with each property reading its field through a dorroro.dll call on the stored handle. The list
 * class wraps a native list handle and turns each item handle into a tuple through GetInstance.
 * The handle is released by Dispose or, if it is still nonzero, by the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ContraIndicationTypeCim10Tuple : DalverexBean
	{
		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeCim10Tuple_getCim10(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeCim10Tuple_getContraIndication(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern ContraIndicationType ContraIndicationTypeCim10Tuple_getType(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern void ContraIndicationTypeCim10Tuple_release(int list);

		internal ContraIndicationTypeCim10Tuple(int pointer) : base(pointer) {}

		/// <summary>
		/// Runs the native release only when Dispose has not already zeroed the handle, so the two
		/// paths do not release the same handle twice.
		/// </summary>
		~ContraIndicationTypeCim10Tuple()
		{
			if (this._pointer != 0)
			{
				ContraIndicationTypeCim10Tuple_release(this._pointer);
			}
		}

		public void Dispose()
		{
			ContraIndicationTypeCim10Tuple_release(this._pointer);
			// Zeroing the handle after release is what stops the finalizer from releasing it
			// again.
			this._pointer = 0;
		}

		public Cim10 Cim10

		{
			get
			{
				// A zero handle from the native side means there is no linked entry, so the getter
				// returns null instead of wrapping it; each read builds a new Cim10 wrapper.
				var p = ContraIndicationTypeCim10Tuple_getCim10(this._pointer);
				if (p != 0)
				{
					return new Cim10(p);
				}
				return null;
			}
		}

		public ContraIndication ContraIndication

		{
			get
			{
				var p = ContraIndicationTypeCim10Tuple_getContraIndication(this._pointer);
				if (p != 0)
				{
					return new ContraIndication(p);
				}
				return null;
			}
		}

		public ContraIndicationType Type

		{
			get
			{
				return ContraIndicationTypeCim10Tuple_getType(this._pointer);
			}
		}
	}

	public class ContraIndicationTypeCim10TupleList : AbstractDalverexList<ContraIndicationTypeCim10Tuple>
	{
		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeCim10TupleList_getItem(int list, int index);

		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeCim10TupleList_getCount(int list);

		[DllImport ("dorroro.dll")]
		internal static extern void ContraIndicationTypeCim10TupleList_release(int list);

		internal ContraIndicationTypeCim10TupleList(int pointer) : base(pointer, ContraIndicationTypeCim10TupleList_getItem, ContraIndicationTypeCim10TupleList_getCount, ContraIndicationTypeCim10TupleList_release) {}

		/// <summary>
		/// Called with an item handle and wraps it in a new tuple.
		/// </summary>
		internal override ContraIndicationTypeCim10Tuple GetInstance(int value)
		{
			return new ContraIndicationTypeCim10Tuple(value);
		}
	}
}
