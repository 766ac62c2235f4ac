/*
 * Presents a native list of SideEffect: this type's native item, count and release calls go to the
 * base list, and raw item values become SideEffect wrappers.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of SideEffect.
    /// </summary>
    public class SideEffectList : AbstractDalverexList<SideEffect>
    {
        [DllImport("dorroro.dll")]
        internal static extern int SideEffectList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int SideEffectList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void SideEffectList_release(int list);

        /// <summary>
        /// The list handle and the three native calls are handed to the base unchanged.
        /// </summary>
        internal SideEffectList(int pointer) : base(pointer, SideEffectList_getItem, SideEffectList_getCount, SideEffectList_release)
        {
        }

        /// <summary>
        /// Builds a new SideEffect on each call.
        /// </summary>
        internal override SideEffect GetInstance(int value)
        {
            return new SideEffect(value);
        }
    }
}
