/*
 * Presents a native list of Breastfeeding values through the shared base, handing it the list
 * handle with the native item, count and release functions.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{    
    public class BreastfeedingList : AbstractDalverexList<Breastfeeding>
    {
        [DllImport("dorroro.dll")]
        private static extern int BreastfeedingList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int BreastfeedingList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void BreastfeedingList_release(int list);

        internal BreastfeedingList(int pointer) : base(pointer,BreastfeedingList_getItem,BreastfeedingList_getCount,BreastfeedingList_release)
        {
        }

        /// <summary>
        /// Each item arrives as a plain integer and is cast, so no object is allocated per item.
        /// </summary>
        internal override Breastfeeding GetInstance(int value)
        {
            return (Breastfeeding)value;
        }
    }
}
