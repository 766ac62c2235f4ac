/*
 * Presents a native list of comment couples through the generic list base; the constructor gives
 * the base the list's item, count and release exports. GetInstance wraps each raw item handle in a
 * FoodInteractionCommentCouple, so every element has its own finalizer-driven release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of FoodInteractionCommentCouple.
    /// </summary>
    public class FoodInteractionCommentCoupleList : AbstractDalverexList<FoodInteractionCommentCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int FoodInteractionCommentCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int FoodInteractionCommentCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void FoodInteractionCommentCoupleList_release(int list);

        internal FoodInteractionCommentCoupleList(int pointer) : base(pointer, FoodInteractionCommentCoupleList_getItem, FoodInteractionCommentCoupleList_getCount, FoodInteractionCommentCoupleList_release)
        {
        }

        /// <summary>
        /// Each call builds a fresh wrapper, even for a handle that was already wrapped earlier.
        /// </summary>
        internal override FoodInteractionCommentCouple GetInstance(int value)
        {
            return new FoodInteractionCommentCouple(value);
        }
    }
}
