/*
 * Presents a native list of PagedResultCommonNameGroupFull items as a typed list. The constructor
 * hands the base list three native entry points: one to fetch an item handle by index, one to
 * count items and one to release the list.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PagedResultCommonNameGroupFullList : AbstractDalverexList<PagedResultCommonNameGroupFull>
   {
       [DllImport("dorroro.dll")] internal static extern int PagedResultCommonNameGroupFullList_getItem(int list, int index);
       [DllImport("dorroro.dll")] internal static extern int PagedResultCommonNameGroupFullList_getCount(int list);
       [DllImport("dorroro.dll")] internal static extern void PagedResultCommonNameGroupFullList_release(int list);

       internal PagedResultCommonNameGroupFullList(int pointer)
         : base(pointer, PagedResultCommonNameGroupFullList_getItem, PagedResultCommonNameGroupFullList_getCount, PagedResultCommonNameGroupFullList_release)
      {
      }

      internal override PagedResultCommonNameGroupFull GetInstance(int value)
      {
          // Returns a new bean on every call. Its finalizer releases the given handle unless
          // Dispose ran first, so the returned object takes care of that handle.
          return new PagedResultCommonNameGroupFull(value);
      }
   }
}
