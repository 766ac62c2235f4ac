/*
 * Presents a native list of DispensationPlace values through the shared base, supplying the list
 * handle with the native item, count and release functions, and converting each raw integer item
 * into a DispensationPlace by a direct cast.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DispensationPlaceList : AbstractDalverexList<DispensationPlace>
    {
        [DllImport("dorroro.dll")]
        private static extern int DispensationPlaceList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int DispensationPlaceList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void DispensationPlaceList_release(int list);

        internal DispensationPlaceList(int pointer) : base(pointer, DispensationPlaceList_getItem, DispensationPlaceList_getCount, DispensationPlaceList_release)
        {
        }

        internal override DispensationPlace GetInstance(int value)
        {
            return (DispensationPlace)value;
        }
    }
}
