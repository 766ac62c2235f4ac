/*
 * Exposes a native list of AmmType values via the shared base, giving it the list handle and the
 * native item, count and release functions, and casting each integer item to AmmType.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class AmmTypeList : AbstractDalverexList<AmmType>
    {
        [DllImport("dorroro.dll")]
        private static extern int AmmTypeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int AmmTypeList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void AmmTypeList_release(int list);

        internal AmmTypeList(int pointer) : base(pointer, AmmTypeList_getItem, AmmTypeList_getCount, AmmTypeList_release)
        {
        }


        internal override AmmType GetInstance(int value)
        {
            return (AmmType)value;
        }
    }
}
