/*
 * Wraps one native interaction record between two common name groups and reads its groups,
 * interaction classes, comments and severity through the native library on each property access.
 * Unlike the product-based couple, it has no interaction id or products. Related handles become
 * new wrappers per read, or null when zero. Dispose releases the record and zeroes the handle so
 * the finalizer does not release it again; without Dispose, the finalizer does the release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class InteractionCoupleCommonNameGroup : DalverexBean
	{
		[DllImport("dorroro.dll")]
        internal static extern int InteractionCoupleCommonNameGroup_getCommonNameGroupA(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int InteractionCoupleCommonNameGroup_getCommonNameGroupB(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int InteractionCoupleCommonNameGroup_getDrugInteractionClassA(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int InteractionCoupleCommonNameGroup_getDrugInteractionClassB(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr InteractionCoupleCommonNameGroup_getPrecautionComment(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr InteractionCoupleCommonNameGroup_getRiskComment(int instance);

        [DllImport("dorroro.dll")]
        internal static extern InteractionSeverityType InteractionCoupleCommonNameGroup_getSeverity(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void InteractionCoupleCommonNameGroup_release(int list);

		/// <summary>
		/// The handle is released later by Dispose or the finalizer.
		/// </summary>
		internal InteractionCoupleCommonNameGroup(int pointer)
			: base(pointer)
		{
			// nothing more
		}

		/// <summary>
		/// Skips release when Dispose has already set the handle to 0.
		/// </summary>
		~InteractionCoupleCommonNameGroup()
		{
			if(_pointer != 0)
			{
				InteractionCoupleCommonNameGroup_release(_pointer);
			}
		}

		/// <summary>
		/// Properties read after this pass handle 0 to the native calls.
		/// </summary>
		public void Dispose()
		{
			InteractionCoupleCommonNameGroup_release(_pointer);
			_pointer = 0;
		}

		public CommonNameGroup CommonNameGroupA
		{
			get
			{
				// Each read returns a new CommonNameGroup wrapper, or null when the native side
				// returns 0.
				int p = InteractionCoupleCommonNameGroup_getCommonNameGroupA(_pointer);
				if(p != 0)
				{
					return new CommonNameGroup(p);
				}
				else
				{
					return null;
				}
			}
		}

		public CommonNameGroup CommonNameGroupB
		{
			get
			{
				int p = InteractionCoupleCommonNameGroup_getCommonNameGroupB(_pointer);
				if(p != 0)
				{
					return new CommonNameGroup(p);
				}
				else
				{
					return null;
				}
			}
		}

		public DrugInteractionClass DrugInteractionClassA
		{
			get
			{
				// Same zero-to-null wrapping as the group properties, here for interaction
				// classes.
				int p = InteractionCoupleCommonNameGroup_getDrugInteractionClassA(_pointer);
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
				int p = InteractionCoupleCommonNameGroup_getDrugInteractionClassB(_pointer);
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

		public String PrecautionComment
		{
			get
			{
				// Copies the native ANSI text into a managed string; a zero pointer yields null.
				return Marshal.PtrToStringAnsi(InteractionCoupleCommonNameGroup_getPrecautionComment(_pointer));
			}
		}

		public String RiskComment
		{
			get
			{
				return Marshal.PtrToStringAnsi(InteractionCoupleCommonNameGroup_getRiskComment(_pointer));
			}
		}

		public InteractionSeverityType Severity
		{
			get
			{
				// Enum value returned directly from the native call.
				return InteractionCoupleCommonNameGroup_getSeverity(_pointer);
			}
		}
	}
}
