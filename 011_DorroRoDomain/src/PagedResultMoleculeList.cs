/*
 * Exposes a native list of PagedResultMolecule items. The base list gets the native item, count
 * and release calls, and GetInstance wraps an item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultMoleculeList : AbstractDalverexList<PagedResultMolecule>
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultMoleculeList_getItem(int list, int index);
      [DllImport("dorroro.dll")] internal static extern int PagedResultMoleculeList_getCount(int list);
      [DllImport("dorroro.dll")] internal static extern void PagedResultMoleculeList_release(int list);

      internal PagedResultMoleculeList(int pointer)
         : base(pointer, PagedResultMoleculeList_getItem, PagedResultMoleculeList_getCount, PagedResultMoleculeList_release)
      {
      }

      internal override PagedResultMolecule GetInstance(int value)
      {
         // Creates a new bean on each call; that bean's finalizer releases the handle unless it
         // was disposed.
         return new PagedResultMolecule(value);
      }
   }
}
