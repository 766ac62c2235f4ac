/*
 * Wraps a native paged IndicationLes result identified by the integer handle in _pointer.
 * PageNumber, PageSize and RowCount call the matching dorroro.dll function on every read. Result
 * returns an IndicationLesList built around a result handle fetched on each access.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultIndicationLes : DalverexBean
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndicationLes_getPageNumber(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndicationLes_getPageSize(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndicationLes_getResult(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndicationLes_getRowCount(int instance);
      [DllImport("dorroro.dll")] internal static extern void PagedResultIndicationLes_release(int list);

      internal PagedResultIndicationLes(int pointer) : base(pointer) { }

      ~PagedResultIndicationLes()
      {
         // The check relies on Dispose setting _pointer to 0, so a disposed object is not released
         // a second time here.
         if (_pointer != 0)
         {
            PagedResultIndicationLes_release(_pointer);
         }
      }

      public void Dispose()
      {
         PagedResultIndicationLes_release(_pointer);
         // Once this runs, the object should no longer be read, because every getter would hand 0
         // to the native side.
         _pointer = 0;
      }

      public int PageNumber
      {
         get { return PagedResultIndicationLes_getPageNumber(_pointer); }
      }

      public int PageSize
      {
         get { return PagedResultIndicationLes_getPageSize(_pointer); }
      }

      public IndicationLesList Result
      {
         // A new list wrapper is created each time this property is read.
         get { return new IndicationLesList(PagedResultIndicationLes_getResult(_pointer)); }
      }

      public int RowCount
      {
         get { return PagedResultIndicationLes_getRowCount(_pointer); }
      }
   }
}
