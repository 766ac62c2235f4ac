/*
 * Wraps one native interaction record between two products and reads its classes, products,
 * comments, severity and id from the native library on every property access, using the handle
 * kept by the base class. Related objects come back as fresh wrappers on each read, or as null
 * when the native handle is zero. Dispose releases the record and sets the handle to 0, so the
 * finalizer skips it; otherwise the finalizer releases it when the object is collected.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class InteractionCouple : DalverexBean
	{
		[DllImport("dorroro.dll")]
        internal static extern int InteractionCouple_getDrugInteractionClassA(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int InteractionCouple_getDrugInteractionClassB(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int InteractionCouple_getInteractionId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr InteractionCouple_getPrecautionComment(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int InteractionCouple_getProductA(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int InteractionCouple_getProductB(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr InteractionCouple_getRiskComment(int instance);

        [DllImport("dorroro.dll")]
        internal static extern InteractionSeverityType InteractionCouple_getSeverity(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void InteractionCouple_release(int list);

		/// <summary>
		/// From here this object releases the handle, in Dispose or in its finalizer.
		/// </summary>
		internal InteractionCouple(int pointer)
			: base(pointer)
		{
			// nothing more
		}

		/// <summary>
		/// The zero check skips objects already released through Dispose.
		/// </summary>
		~InteractionCouple()
		{
			if(_pointer != 0)
			{
				InteractionCouple_release(_pointer);
			}
		}

		/// <summary>
		/// After this the handle is 0, so any property read later passes 0 to the native calls.
		/// </summary>
		public void Dispose()
		{
			InteractionCouple_release(_pointer);
			_pointer = 0;
		}

		public DrugInteractionClass DrugInteractionClassA
		{
			get
			{
				// Each read asks the native side again and returns a new wrapper; a zero handle
				// means no class and gives null.
				int p = InteractionCouple_getDrugInteractionClassA(_pointer);
				if(p != 0)
				{
					return new DrugInteractionClass(p);
				}
				else
				{
					return null;
				}
			}
		}

		public DrugInteractionClass DrugInteractionClassB
		{
			get
			{
				int p = InteractionCouple_getDrugInteractionClassB(_pointer);
				if(p != 0)
				{
					return new DrugInteractionClass(p);
				}
				else
				{
					return null;
				}
			}
		}

		public Int32 InteractionId
		{
			get
			{
				// Plain int passed straight through from the native call.
				return InteractionCouple_getInteractionId(_pointer);
			}
		}

		public String PrecautionComment
		{
			get
			{
				// PtrToStringAnsi copies the native null-terminated ANSI text into a new managed
				// string, and gives null for a zero pointer.
				return Marshal.PtrToStringAnsi(InteractionCouple_getPrecautionComment(_pointer));
			}
		}

		public Product ProductA
		{
			get
			{
				// Same zero-to-null pattern as the class properties, wrapping the handle in a new
				// Product.
				int p = InteractionCouple_getProductA(_pointer);
				if(p != 0)
				{
					return new Product(p);
				}
				else
				{
					return null;
				}
			}
		}

		public Product ProductB
		{
			get
			{
				int p = InteractionCouple_getProductB(_pointer);
				if(p != 0)
				{
					return new Product(p);
				}
				else
				{
					return null;
				}
			}
		}

		public String RiskComment
		{
			get
			{
				return Marshal.PtrToStringAnsi(InteractionCouple_getRiskComment(_pointer));
			}
		}

		public InteractionSeverityType Severity
		{
			get
			{
				// The native call returns the enum value itself, so no wrapper is built.
				return InteractionCouple_getSeverity(_pointer);
			}
		}
	}
}
