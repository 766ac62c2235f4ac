/*
 * Adapts a native list of contra-indication product couples to the generic list base, which gets
 * the native item, count and release functions. GetInstance wraps each raw item handle in a new
 * ContraIndicationProductCouple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ContraIndicationProductCoupleList : AbstractDalverexList<ContraIndicationProductCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationProductCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationProductCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ContraIndicationProductCoupleList_release(int list);

        internal ContraIndicationProductCoupleList(int pointer) : base(pointer,
            ContraIndicationProductCoupleList_getItem, ContraIndicationProductCoupleList_getCount,
            ContraIndicationProductCoupleList_release)
        {
        }

        /// <summary>
        /// The handle is passed through unchanged, so a zero handle still gives a wrapper rather
        /// than null.
        /// </summary>
        internal override ContraIndicationProductCouple GetInstance(int value)
        {
            return new ContraIndicationProductCouple(value);
        }
    }
}
