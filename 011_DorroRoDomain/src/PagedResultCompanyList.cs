/*
 * Exposes a native list of PagedResultCompany items. The base list gets the native item, count and
 * release calls, and GetInstance wraps an item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultCompanyList : AbstractDalverexList<PagedResultCompany>
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultCompanyList_getItem(int list, int index);
      [DllImport("dorroro.dll")] internal static extern int PagedResultCompanyList_getCount(int list);
      [DllImport("dorroro.dll")] internal static extern void PagedResultCompanyList_release(int list);

      internal PagedResultCompanyList(int pointer)
         : base(pointer, PagedResultCompanyList_getItem, PagedResultCompanyList_getCount, PagedResultCompanyList_release)
      {
      }

      internal override PagedResultCompany GetInstance(int value)
      {
         // Builds a new PagedResultCompany on each call; that object's finalizer later releases
         // the handle unless it was disposed.
         return new PagedResultCompany(value);
      }
   }
}
