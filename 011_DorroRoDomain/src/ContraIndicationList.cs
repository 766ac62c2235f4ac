/*
 * Exposes a native list of contra-indications as a typed list. The native item, count and release
 * functions are passed to the base class, and GetInstance turns each raw item handle into a new
 * ContraIndication.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ContraIndicationList : AbstractDalverexList<ContraIndication>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ContraIndicationList_release(int list);

        internal ContraIndicationList(int pointer) : base(pointer, ContraIndicationList_getItem,
            ContraIndicationList_getCount, ContraIndicationList_release)
        {
        }

        internal override ContraIndication GetInstance(int value)
        {
            return new ContraIndication(value);
        }
    }
}
