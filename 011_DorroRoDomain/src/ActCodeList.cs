/*
 * Exposes a native list of ActCode values through the shared list base. It hands the base the list
 * handle and the native item, count and release functions, and turns each raw integer item into an
 * ActCode by a direct cast.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{    
    public class ActCodeList : AbstractDalverexList<ActCode>
    {
        [DllImport("dorroro.dll")]
        private static extern int ActCodeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int ActCodeList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void ActCodeList_release(int list);

        internal ActCodeList(int pointer) : base(pointer, ActCodeList_getItem, ActCodeList_getCount, ActCodeList_release)
        {
        }

        internal override ActCode GetInstance(int value)
        {
            return (ActCode)value;
        }
    }
}
