/*
 * Presents a native list of contra-indication Epp couples as a typed list. The native item, count
 * and release functions go to the base class, and GetInstance wraps each raw item handle in a new
 * ContraIndicationEPPCouple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ContraIndicationEPPCoupleList : AbstractDalverexList<ContraIndicationEPPCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationEPPCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationEPPCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ContraIndicationEPPCoupleList_release(int list);

        internal ContraIndicationEPPCoupleList(int pointer) : base(pointer,
            ContraIndicationEPPCoupleList_getItem, ContraIndicationEPPCoupleList_getCount,
            ContraIndicationEPPCoupleList_release)
        {
        }

        /// <summary>
        /// Wraps the handle without checking it for zero.
        /// </summary>
        internal override ContraIndicationEPPCouple GetInstance(int value)
        {
            return new ContraIndicationEPPCouple(value);
        }
    }
}
