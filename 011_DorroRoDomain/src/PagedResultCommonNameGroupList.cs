/*
 * Presents a native list of PagedResultCommonNameGroup items as a typed list. The base list
 * receives the native item, count and release functions, and GetInstance turns an integer item
 * handle into a managed object.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultCommonNameGroupList : AbstractDalverexList<PagedResultCommonNameGroup>
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultCommonNameGroupList_getItem(int list, int index);
      [DllImport("dorroro.dll")] internal static extern int PagedResultCommonNameGroupList_getCount(int list);
      [DllImport("dorroro.dll")] internal static extern void PagedResultCommonNameGroupList_release(int list);

      internal PagedResultCommonNameGroupList(int pointer)
         : base(pointer, PagedResultCommonNameGroupList_getItem, PagedResultCommonNameGroupList_getCount, PagedResultCommonNameGroupList_release)
      {
      }

      internal override PagedResultCommonNameGroup GetInstance(int value)
      {
         // Each call creates a separate wrapper around the handle it is given, even when the same
         // handle is passed twice.
         return new PagedResultCommonNameGroup(value);
      }
   }
}
