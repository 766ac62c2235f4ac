/*
 * Exposes a native list of ContraIndicationType values through the shared base, giving it the list
 * handle and the native item, count and release functions.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ContraIndicationTypeList : AbstractDalverexList<ContraIndicationType>
    {
        /// <summary>
        /// The method name doubles as the exported symbol name in dorroro.dll, so it must match
        /// exactly.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int ContraIndicationTypeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int ContraIndicationTypeList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void ContraIndicationTypeList_release(int list);

        internal ContraIndicationTypeList(int pointer) : base(pointer, ContraIndicationTypeList_getItem, ContraIndicationTypeList_getCount, ContraIndicationTypeList_release)
        {
        }

        internal override ContraIndicationType GetInstance(int value)
        {
            return (ContraIndicationType)value;
        }
    }
}
