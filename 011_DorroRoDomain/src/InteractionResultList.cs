/*
 * Typed list of InteractionResult objects over a native list handle, passing the native item,
 * count and release functions to the base list.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class InteractionResultList : AbstractDalverexList<InteractionResult>
	{
		[DllImport("dorroro.dll")]
		internal static extern int InteractionResultList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int InteractionResultList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void InteractionResultList_release(int list);

		internal InteractionResultList(int pointer) : base(pointer, InteractionResultList_getItem, InteractionResultList_getCount, InteractionResultList_release)
		{
			// nothing more
		}

		/// <summary>
		/// Each item handle becomes a new InteractionResult, which then releases that handle
		/// itself.
		/// </summary>
		internal override InteractionResult GetInstance(int value)
		{
			return new InteractionResult(value);
		}
	}
}
