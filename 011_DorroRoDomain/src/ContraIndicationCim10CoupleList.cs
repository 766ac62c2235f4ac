/*
 * Exposes a native list of Cim10 contra-indication couples as a typed list. The base class
 * receives the native item, count and release functions, and GetInstance wraps each raw item
 * handle in a new ContraIndicationCim10Couple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ContraIndicationCim10CoupleList : AbstractDalverexList<ContraIndicationCim10Couple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationCim10CoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationCim10CoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ContraIndicationCim10CoupleList_release(int list);

        internal ContraIndicationCim10CoupleList(int pointer) : base(pointer,
            ContraIndicationCim10CoupleList_getItem, ContraIndicationCim10CoupleList_getCount,
            ContraIndicationCim10CoupleList_release)
        {
        }

        /// <summary>
        /// Any handle, zero included, is wrapped as it is.
        /// </summary>
        internal override ContraIndicationCim10Couple GetInstance(int value)
        {
            return new ContraIndicationCim10Couple(value);
        }
    }
}
