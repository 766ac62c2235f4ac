/*
 * Presents a native list of SurveillanceCommentCouple: this type's native item, count and release
 * calls go to the base list, and each raw item value is wrapped here.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of SurveillanceCommentCouple.
    /// </summary>
    public class SurveillanceCommentCoupleList : AbstractDalverexList<SurveillanceCommentCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int SurveillanceCommentCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int SurveillanceCommentCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void SurveillanceCommentCoupleList_release(int list);

        /// <summary>
        /// The method groups convert to the base constructor's delegate parameters, and the list
        /// handle is passed as received.
        /// </summary>
        internal SurveillanceCommentCoupleList(int pointer) : base(pointer, SurveillanceCommentCoupleList_getItem, SurveillanceCommentCoupleList_getCount, SurveillanceCommentCoupleList_release)
        {
        }

        /// <summary>
        /// A new SurveillanceCommentCouple is built around the raw value on every call.
        /// </summary>
        internal override SurveillanceCommentCouple GetInstance(int value)
        {
            return new SurveillanceCommentCouple(value);
        }
    }
}
