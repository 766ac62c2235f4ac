/*
 * Exposes a native list of DrugCodeType values through the shared base, passing it the handle and
 * the native item, count and release functions, and casting each raw integer item to DrugCodeType
 * without allocating a wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{    
    public class DrugCodeTypeList : AbstractDalverexList<DrugCodeType>
    {
        [DllImport("dorroro.dll")]
        private static extern int DrugCodeTypeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int DrugCodeTypeList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void DrugCodeTypeList_release(int list);

        internal DrugCodeTypeList(int pointer) : base(pointer, DrugCodeTypeList_getItem, DrugCodeTypeList_getCount, DrugCodeTypeList_release)
        {
        }
        internal override DrugCodeType GetInstance(int value)
        {
            return (DrugCodeType)value;
        }
    }
}
