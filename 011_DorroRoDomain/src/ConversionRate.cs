/*
 * Wraps a native conversion rate as a numerator and a denominator, both read as floats from
 * dorroro.dll on each access. The list class passes its native item, count and release functions
 * to the base and wraps item handles as ConversionRate objects.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ConversionRate : DalverexBean
	{
		[DllImport ("dorroro.dll")]
		internal static extern float ConversionRate_getDenominator(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern float ConversionRate_getNumerator(int instance);

		[DllImport ("dorroro.dll")]
		internal static extern void ConversionRate_release(int list);

		internal ConversionRate(int pointer) : base(pointer) {}

		~ConversionRate()
		{
			if (this._pointer != 0)
			{
				ConversionRate_release(this._pointer);
			}
		}

		public void Dispose()
		{
			ConversionRate_release(this._pointer);
			// Setting the handle to zero tells the finalizer that release has already happened.
			this._pointer = 0;
		}

		public float Denominator

		{
			get
			{
				// The value is passed through unchanged, so a zero denominator used in a division
				// follows float rules; for example, 1 divided by 0 gives infinity.
				return ConversionRate_getDenominator(this._pointer);
			}
		}

		public float Numerator

		{
			get
			{
				return ConversionRate_getNumerator(this._pointer);
			}
		}
	}

	public class ConversionRateList : AbstractDalverexList<ConversionRate>
	{
		[DllImport ("dorroro.dll")]
		internal static extern int ConversionRateList_getItem(int list, int index);

		[DllImport ("dorroro.dll")]
		internal static extern int ConversionRateList_getCount(int list);

		[DllImport ("dorroro.dll")]
		internal static extern void ConversionRateList_release(int list);

		internal ConversionRateList(int pointer) : base(pointer, ConversionRateList_getItem, ConversionRateList_getCount, ConversionRateList_release) {}

		internal override ConversionRate GetInstance(int value)
		{
			// Wraps each item handle the list base supplies.
			return new ConversionRate(value);
		}
	}
}
