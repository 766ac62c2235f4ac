/*
 * Presents a native list of SearchEntityType values. The internal constructor gives the shared
 * base the handle and this list's native item, count and release functions, and GetInstance casts
 * each raw integer item to SearchEntityType.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{    
    public class SearchEntityTypeList : AbstractDalverexList<SearchEntityType>
    {
        [DllImport("dorroro.dll")]
        private static extern int SearchEntityTypeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int SearchEntityTypeList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void SearchEntityTypeList_release(int list);

        internal SearchEntityTypeList(int pointer) : base(pointer,SearchEntityTypeList_getItem,SearchEntityTypeList_getCount,SearchEntityTypeList_release)
        {
        }

        internal override SearchEntityType GetInstance(int value)
        {
            return (SearchEntityType)value;
        }
    }
}
