/*
 * Wraps a native pairing of a contra-indication with a ContraIndicationType, reading each field
 * from dorroro.dll through the handle the object was built with. The list class hands its native
 * getItem, getCount and release functions to its base and wraps each item handle in a couple
 * through GetInstance.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ContraIndicationTypeCouple : DalverexBean
	{
		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeCouple_getContraIndication(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern ContraIndicationType ContraIndicationTypeCouple_getType(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern void ContraIndicationTypeCouple_release(int list);

		internal ContraIndicationTypeCouple(int pointer) : base(pointer) {}

		~ContraIndicationTypeCouple()
		{
			if (this._pointer != 0)
			{
				ContraIndicationTypeCouple_release(this._pointer);
			}
		}

		public void Dispose()
		{
			ContraIndicationTypeCouple_release(this._pointer);
			// After release the handle is set to zero, which the finalizer checks so the same
			// handle is not released a second time.
			this._pointer = 0;
		}

		public ContraIndication ContraIndication

		{
			get
			{
				// Zero stands for no contra-indication and yields null; otherwise a fresh
				// ContraIndication wrapper is built on every read.
				var p = ContraIndicationTypeCouple_getContraIndication(this._pointer);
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
				// The enum value comes straight from the native call, with no zero check.
				return ContraIndicationTypeCouple_getType(this._pointer);
			}
		}
	}

	public class ContraIndicationTypeCoupleList : AbstractDalverexList<ContraIndicationTypeCouple>
	{
		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeCoupleList_getItem(int list, int index);

		[DllImport ("dorroro.dll")]
		internal static extern int ContraIndicationTypeCoupleList_getCount(int list);

		[DllImport ("dorroro.dll")]
		internal static extern void ContraIndicationTypeCoupleList_release(int list);

		internal ContraIndicationTypeCoupleList(int pointer) : base(pointer, ContraIndicationTypeCoupleList_getItem, ContraIndicationTypeCoupleList_getCount, ContraIndicationTypeCoupleList_release) {}

		internal override ContraIndicationTypeCouple GetInstance(int value)
		{
			return new ContraIndicationTypeCouple(value);
		}
	}
}
