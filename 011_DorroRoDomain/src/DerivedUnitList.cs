/*
 * Presents a native list of DerivedUnit values. The constructor hands the shared base the handle
 * and the native item, count and release functions, and GetInstance casts each integer item to
 * DerivedUnit.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{    
    public class DerivedUnitList : AbstractDalverexList<DerivedUnit>
    {
        [DllImport("dorroro.dll")]
        private static extern int DerivedUnitList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int DerivedUnitList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void DerivedUnitList_release(int list);

        internal DerivedUnitList(int pointer) : base(pointer,DerivedUnitList_getItem,DerivedUnitList_getCount,DerivedUnitList_release)
        {
        }

        internal override DerivedUnit GetInstance(int value)
        {
            return (DerivedUnit)value;
        }
    }
}
